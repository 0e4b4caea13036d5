Namespace DB
    ''' <summary>
    ''' Reads the connection file named by Globals.ConnectionFileName, which holds the connection
    ''' string encrypted with Crypto.EncryptText(text, Password), and sets Globals.sConnectionString.
    ''' Without a file name or file nothing changes.
    ''' </summary>
    Public Class DB_Connection
        Public Const Password As String = "AllgMainObjekte"

        ''' <summary>
        ''' The encoding of the connection file: the ANSI code page that Chr and Asc use in
        ''' EncryptText/DecryptText, so every encrypted character is one byte and reads back
        ''' unchanged (Latin-1 would lose the characters that Chr makes of 128-159).
        ''' </summary>
        Public Shared ReadOnly Property FileEncoding As System.Text.Encoding
            Get
                Return System.Text.Encoding.GetEncoding(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
            End Get
        End Property

        Public Sub New()
            Dim f As String = Globals.ConnectionFileName
            If String.IsNullOrEmpty(f) OrElse Not System.IO.File.Exists(f) Then Return
            Globals.sConnectionString = Crypto.DecryptText(System.IO.File.ReadAllText(f, FileEncoding), Password)
        End Sub
    End Class
End Namespace
