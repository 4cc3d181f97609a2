Public Class Form7
    ' Encryption options. Form2.start_encrypt reads the boxes in order: Fast Encrypt, AES (Rijndael),
    ' RC2, TripleDES; with none checked the file is encrypted with DES.

    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = Form2
    End Sub
End Class
