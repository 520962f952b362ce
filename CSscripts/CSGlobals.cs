// Globals of the C# script project: the server object that C# scripts read as
// CSscripts.CSinit.hsobject. The main form sets it at startup.
namespace CSscripts
{
    public static class CSinit
    {
        public static HomeSeerAPI.IHSApplication hsobject;
    }
}
