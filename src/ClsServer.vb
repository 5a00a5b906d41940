' Declares ClsServer as a holder for three nested classes, each made only of private String fields
' with no methods or constructors.
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.ServiceModel.Channels
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel.Security
Imports System.Net.Security
Imports System.Security.Cryptography
Imports System.Math
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters


Public Class ClsServer
    ''' <summary>
    ''' Every field here is a String, so a value such as pubDate is kept as text and never parsed
    ''' into a date.
    ''' </summary>
    Public Class item
        Private title As String
        Private description As String
        Private pubDate As String
        Private link As String
        Private guid As String
    End Class

    ''' <summary>
    ''' Times, minutes and scores are stored as text, so no numeric range or format is checked here.
    ''' </summary>
    Public Class match
        Private league As String
        Private starttime As String
        Private home As String
        Private away As String
        Private minutes As String
        Private livescore As String
        Private halftimescore As String
    End Class

    ''' <summary>
    ''' Each rate is one String field, and no member of this class sets or reads it.
    ''' </summary>
    Public Class rates
        Private USD As String
        Private AUD As String
        Private CAD As String
        Private GBR As String
    End Class

  
End Class
