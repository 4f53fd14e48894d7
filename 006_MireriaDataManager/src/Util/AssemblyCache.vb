' Picks the already-loaded DataManager.dll assembly once, on first use, and stays Nothing if it
' was not loaded then.
Imports System.Reflection

Namespace Util
Public NotInheritable Class AssemblyCache
	Public Shared ReadOnly Property DataManagerAssembly As Assembly = AppDomain.CurrentDomain.GetAssemblies.FirstOrDefault(Function(a) a.ManifestModule.Name = "DataManager.dll")
End Class
End Namespace
