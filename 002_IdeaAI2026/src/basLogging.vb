' Declares three program-wide arrays of prin.tprnTBL that any code in the project can share.
Imports System.Reflection
Imports System.IO.Ports
Imports System.Management
Imports System.Security.Cryptography
Imports System.Net.Mail

Module basLogging

    ''' <summary>
    ''' Like the two below, this array starts as Nothing until code assigns or ReDims it.
    ''' </summary>
    Public WKPrnTable() As prin.tprnTBL
    Public WKPrnTableC() As prin.tprnTBL
    Public WKPrnTableT() As prin.tprnTBL

End Module
