namespace SAT.Api.Controller.DLLs
{
    //DLL SAT ELGIN: the same dllsat.dll and the same 14 standard SAT functions as Dimep's, declared once there
    internal class SAT_DLL_Elgin32 : SAT_DLL_Dimep32
    {
    }
}
