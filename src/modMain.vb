Imports System.Runtime.InteropServices

Module modMain

    Public Const MAX_PATH As Integer = 260

    ''' <summary>
    ''' Field order and the fixed lengths of 260 and 80 characters must match the native structure.
    ''' As a class it is passed by reference, so the In/Out attributes let the call fill it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Class SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Class

    <Flags()> Public Enum SHGFI
        ADDOVERLAYS = &H20           ' apply the appropriate overlays
        ATTR_SPECIFIED = &H20000     ' get only specified attributes
        ATTRIBUTES = &H800           ' get attributes
        DISPLAYNAME = &H200          ' get display name
        EXETYPE = &H2000             ' return exe type
        ICON = &H100                 ' get icon
        ICONLOCATION = &H1000        ' get icon location
        LARGEICON = &H0              ' get large icon
        LINKOVERLAY = &H8000         ' put a link overlay on icon
        OPENICON = &H2               ' get open icon
        OVERLAYINDEX = &H40          ' Get the index of the overlay
        PIDL = &H8                   ' pszPath is a PIDL
        SELECTED = &H10000           ' get icon in selected state
        SHELLICONSIZE = &H4          ' get shell size icon
        SMALLICON = &H1              ' get small icon
        SYSICONINDEX = &H4000        ' get system icon index
        TYPENAME = &H400             ' get type name
        USEFILEATTRIBUTES = &H10     ' use passed dwFileAttribute
    End Enum

    ''' <summary>
    ''' This is the ANSI entry point, so the strings are marshaled as ANSI characters and cbFileInfo
    ''' must be the marshaled size of SHFILEINFO.
    ''' </summary>
    Public Declare Ansi Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoA" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, <[In](), Out()> ByVal psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As SHGFI) As Integer

    <STAThread()> Sub Main()
        Try
            Application.EnableVisualStyles()
            'Diese Parameter wurden beim automatischen Start übergeben, um das Programm zu starten
            Dim ParamDatei As String = ""
            ' The first argument is the program path. If several arguments start with -file:, the
            ' last one wins.
            For Each sParam As String In System.Environment.GetCommandLineArgs()
                If (Left(sParam, 6) = "-file:") Then
                    ParamDatei = sParam.Replace("-file:", "")
                Else
                    If Left(sParam, 2) = "-c" Then
                        'Ab V3.7.3.8
                    End If
                End If
            Next


            ' Without a -file: argument or an existing file, no window opens and the program just
            ' exits.
            If System.IO.File.Exists(ParamDatei) Then
                'Datei aus Methode LoadFiles übergeben 
                Dim frm As New frmSmartPreview
                Dim ViewLive As Boolean = False
                frm.ShowPreview(ParamDatei, ViewLive)

                'Startformular anzeigen
                frm.ShowDialog()
                frm.Close()
                ' ShowDialog does not dispose the form, so it is released here.
                frm.Dispose()
            End If
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show("Unerwartetes Problem aufgetreten:" & vbNewLine & vbNewLine & ex.Message.ToString & vbNewLine & ex.Source.ToString, "Unerwartetes Problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 1536 gives "1.50 KB", with separators from the current culture.
    ''' </summary>
    Public Function getFileSize(ByVal size As Long) As String
        'Zeigt statt der Bezeichnung von "KB" die Bezeichnung "Byte","KB","MB" oder "GB" in Abhängigkeit der Größe
        '--------------------------------------------------------------------------------
        'Größe> kleiner 1024 = Byte              
        'Größe> >= 1024 und kleiner als 1024*1024 = KB
        'Größe> >= als 1024*1024 und kleiner als 1024*1024*1024 = MB
        'Größe> >= als 1024*1024*1024 = GB
        Dim tmp As Double

        If size < 1024 Then
            tmp = size
            getFileSize = tmp.ToString("n2") & " Bytes"
        Else
            tmp = size / 1024
            If tmp < 1024 Then
                getFileSize = tmp.ToString("n2") & " KB"
            Else
                ' The ^ operator yields a Double, so no Long overflow can occur.
                tmp = size / 1024 ^ 2
                If tmp < 1024 Then
                    getFileSize = tmp.ToString("n2") & " MB"
                Else
                    ' GB has no upper limit: 5 TB gives "5,120.00 GB".
                    tmp = (size / 1024 ^ 2) / 1024

                    getFileSize = tmp.ToString("n2") & " GB"
                End If
            End If
        End If

    End Function

End Module
