''' <summary>
''' Shows a liability disclaimer and lets the user choose the application language before the main
''' form opens. The Deutsch and Englisch buttons put the German or English disclaimer into the text
''' box and relabel the accept and cancel buttons. On accept, the language is read back from the
''' accept button's caption. Only the exact caption "AKZEPTIEREN" selects Deutsch and any other
''' caption selects Englisch, so the German button must be pressed before accepting. The choice goes
''' into Form1.AppSprache on the default instance, then Form1 is shown and this form is hidden
''' rather than closed. Cancel closes this form.
''' </summary>
Public Class StartUp

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Button1.Text = "AKZEPTIEREN" Then
            Form1.AppSprache = Form1.Sprache.Deutsch
        Else
            Form1.AppSprache = Form1.Sprache.Englisch
        End If

        Form1.Show()
        Me.Hide()

    End Sub

    Private Sub btnDeutsch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeutsch.Click
        Dim HaftungsAusschlussdeuts As String = "Lormeren stellt diese Software kostenfrei und ohne Gewährleistung zur Verfügung. Mit Nutzung der Software erklären Sie sich einverstanden, die Software auf eigene Gefahr hin zu nutzen. Lormeren übernimmt keine Gewähr für mögliche Softwarefehler oder -mängel und garantiert nicht, dass die Software fehlerfrei und zuverlässig arbeitet. Außerdem haftet Lormeren nicht  für direkte und indirekte Schäden, die durch Nutzung der Software entstehen."

        TextBox1.Text = HaftungsAusschlussdeuts
        Button1.Text = "AKZEPTIEREN"
        Button2.Text = "ABBRECHEN"

    End Sub

    Private Sub btnEnglisch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnglisch.Click
        Dim HaftungsAusschlussengl As String = "Lormeren provides this software free of charge and without warranty. By using the software, you agree to use the software on your own risk. Lormeren is not responsible for possible software errors or shortcomings and does not guarantee that the software is correctly and reliably. In addition, Lormeren is not liable for direct and indirect damages, arising from the use of the software."

        TextBox1.Text = HaftungsAusschlussengl
        Button1.Text = "ACCEPT"
        Button2.Text = "CANCEL"

    End Sub
End Class
