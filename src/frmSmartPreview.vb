Imports System.Runtime.InteropServices

Public Class frmSmartPreview

    ''' <summary>
    ''' Shows the file's picture, or its shell icon where it is no picture, with display name, type name
    ''' and size. ViewLive is False from Sub Main; there is no live view.
    ''' </summary>
    Public Sub ShowPreview(ByVal Datei As String, ByVal ViewLive As Boolean)
        Dim shinfo As New SHFILEINFO
        SHGetFileInfo(Datei, 0, shinfo, Marshal.SizeOf(shinfo), SHGFI.ICON Or SHGFI.LARGEICON Or SHGFI.DISPLAYNAME Or SHGFI.TYPENAME)

        Me.Text = shinfo.szDisplayName
        lblInfo.Text = shinfo.szDisplayName & vbNewLine & shinfo.szTypeName & vbNewLine & getFileSize(New System.IO.FileInfo(Datei).Length)
        Try
            picPreview.Image = Image.FromFile(Datei)
        Catch ex As OutOfMemoryException
            'Keine Bilddatei: das Symbol der Shell anzeigen
            picPreview.Image = Icon.FromHandle(shinfo.hIcon).ToBitmap
        End Try
    End Sub

End Class
