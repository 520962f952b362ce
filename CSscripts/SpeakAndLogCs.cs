using System;

// Sample C# script: speaks the parameter text and writes it to the server log.
public class SpeakAndLogCs
{
    readonly HomeSeerAPI.IHSApplication hs = CSscripts.CSinit.hsobject;       // @DONOTEXPORT

    public void Main(object parms)
    {
        string text = parms is string[] ? string.Join(",", (string[])parms) : Convert.ToString(parms);
        hs.Speak(text, false, "");
        hs.WriteLog("SpeakAndLogCs", text);
    }
}
