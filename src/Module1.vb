''' <summary>
''' Entry point that runs frmDevotionHour as the application's main form until it closes.
''' </summary>
Module Module1

    <STAThread()> _
    Sub main(ByVal args() As String)
        Application.Run(New frmDevotionHour)
    End Sub

End Module
