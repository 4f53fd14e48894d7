using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

// Geral
[assembly: AssemblyTitle("SoftConnect DotNet API")]
[assembly: AssemblyDescription("SoftConnect DotNET - Integração API SoftConnect")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("AlraRel")]
[assembly: AssemblyProduct("SoftConnect DotNET")]
[assembly: AssemblyCopyright("Copyright ©  2020")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]

// A configuração de ComVisible como false, deixa seus tipos invisíveis
// para System.Runtime.InteropServices.
// Defina ComVisible como true, se precisar acessar um único tipo nesta montagem.
[assembly: ComVisible(false)]

// O comando abaixo será exposto caso esse DLL seja carregado pelo COM
[assembly: Guid("f00b2d28-ca5e-44f0-b925-cf5e7e12c5dd")]
