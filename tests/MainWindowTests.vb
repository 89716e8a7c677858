Imports Plugins_CAD_V2

Public Class MainWindowTests

    <Fact>
    Public Sub Log_line_reaches_main_and_external_box()
        Dim f = My.MyProject.Forms.Form_Plugins_CAD_V2
    End Sub

End Class
