Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.bnArtikelImport.bnArtikelImport
        End Sub
    End Class
End Namespace
