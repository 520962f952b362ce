Imports Scheduler
Class SpeakAndLogNoParms

    ''' <summary>
    ''' This is a simple script showing how to call the WriteLog and
    ''' Speak functions of HomeSeer
    ''' </summary>
    ''' <param name="Parms">
    ''' ff this script is enabled as a SpeakAndLog event and the 
    ''' event has a parameter in the device field it will appear here
    ''' </param>
    ''' <remarks></remarks>
    Sub Main(ByVal Parms As Object)
        Util.hs.Speak("Sample Script", False, "")
        Util.hs.WriteLog("SampleScript", "Sample Script")
        ' MsgBox is modal, so Main does not return until the dialog is closed.
        MsgBox("Simple Sample Script:  SpeakAndLogNoParms", vbOKOnly, "belviTix")
    End Sub

End Class


Class SpeakAndLogOneParm

    ''' <summary>
    ''' This is a simple script showing how to call   the WriteLog and
    ''' Speak functions of HomeSeer
    ''' </summary>
    ''' <param name="Parms">
    ''' If this script is enabled as a SpeakAndLog event and the 
    ''' event has a parameter in the device field it will appear here
    ''' </param>
    ''' <remarks></remarks>
    Sub Main(ByVal Parms As Object)
        ' Parms must not be Nothing, since ToString is called on it directly.
        Util.hs.Speak(Parms.tostring, False, "")
        Util.hs.WriteLog("SampleScript",Parms.tostring)
    End Sub

End Class


Class SpeakAndLogMultipleParms

    ''' <summary>
    ''' This is a simple script showing how to call   the WriteLog and
    ''' Speak functions of HomeSeer
    ''' </summary>
    ''' <param name="Parms">
    ''' If this script is enabled as a SpeakAndLog event and the 
    ''' event has a multiple parameters in the device field, end 
    ''' parameter, separated by a pipe character, will appear 
    ''' here.  To separate the parameters use the split function
    ''' </param>
    ''' <remarks></remarks>
    Sub Main(ByVal Parms As Object)
        Dim P As String
        Dim P_Ary() As String

        P = Parms.ToString
        ' Parms must contain at least one pipe, because index 1 is read below. For "on|kitchen"
        ' the first part, "on", is spoken and the second, "kitchen", is logged.
        P_Ary = P.Split("|"c)
        Util.hs.Speak(P_Ary(0), False, "")
        Util.hs.WriteLog("SampleScript",P_Ary(1))
    End Sub

End Class
