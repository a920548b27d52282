' Keeps shared print state (the PrintDocument from fmdiNenkan.PrintDocument1, font, graphics, page
' counter and saved printer settings) and reads the OS major version.
Imports System.Drawing.Printing

Friend Module PrinterSetNT

    '----  PRINT DOCUMENT ----
    Public PrnDoc As PrintDocument = fmdiNenkan.PrintDocument1
    Public PRNfont As Font
    Public WithEvents PrintGraphics As Graphics
    Public PageNum As Int16 = 1


    Public gstrRDevName As Object
    Public gintRPaperSize As PaperKind
    Public gintROrientation As Boolean
    Public gintRPaperBin As Integer


    '  GET OS Ver.
    Public Function GetWinPlatform() As Integer
        Dim osinfo As System.OperatingSystem
        osinfo = Environment.OSVersion
        ' Only the major part is returned, so version 6.1 yields 6.
        Return osinfo.Version.Major
    End Function

End Module
