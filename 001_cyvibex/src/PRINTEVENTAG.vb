' Shares print page and print job event arguments as module-wide WithEvents fields.
Imports System.Drawing.Printing
Friend Module PRINTEVENTAG
    Public WithEvents PPEV As PrintPageEventArgs
    Public WithEvents PrintArgs As PrintEventArgs
End Module
