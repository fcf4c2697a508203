''' <summary>
''' Dialog for entering a new item: it previews an image picked from disk and offers a country list
''' copied from the main form's panel, which the user can extend. Load resets the result flag and
''' refills the list each time the dialog opens. Accept or cancel then set that flag and close.
''' </summary>
Public Class Addvolcan

    ''' <summary>
    ''' Read by the caller after the dialog closes. Only the accept button sets it True; each
    ''' opening starts it False.
    ''' </summary>
    Public Addresult As Boolean

    Private Sub ButtonFoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFoto.Click
        'selecciona foto
        Dim openDialogImage As New OpenFileDialog
        openDialogImage.Filter = My.Resources.ImageBrowserFilter
        openDialogImage.RestoreDirectory = True

        If openDialogImage.ShowDialog() = Windows.Forms.DialogResult.OK Then

            TextBoxRuta.Text = openDialogImage.FileName
            Dim Imagen As Image = Image.FromFile(openDialogImage.FileName)
            ' The old image is detached before the new one is shown, and only disposed after the
            ' swap, so the picture box never holds a disposed image.
            Dim ImagenAnterior As Image = PictureBox1.Image
            PictureBox1.Image = Imagen
            If ImagenAnterior IsNot Nothing Then ImagenAnterior.Dispose()
        End If

    End Sub

    Private Sub ButtonAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAceptar.Click
        Addresult = True
        Close()
    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        Addresult = False
        Close()
    End Sub

    Private Sub Addvolcan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Addresult = False
        ' Clearing first keeps countries from piling up when the dialog is reopened.
        ComboBoxPais.Items.Clear()
        'toma pais de main
        For i As Integer = 0 To My.Forms.Main.panelVolcanes.ComboBoxPais.Items.Count - 1 Step 1
            ComboBoxPais.Items.Add(My.Forms.Main.panelVolcanes.ComboBoxPais.Items(i))

        Next
        CenterToScreen()
    End Sub

    Private Sub ButtonPais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPais.Click
        Dim pais As String

        pais = InputBox(My.Resources.CountryNameInput, My.Resources.AddCountry)

        ' A cancelled or blank prompt adds nothing; a typed name is added and selected without any
        ' duplicate check.
        If pais <> "" Then
            ComboBoxPais.Items.Add(pais)
            ComboBoxPais.Text = pais
        End If
    End Sub
End Class
