Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Services
Imports Google.Apis.Util.Store

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds Nothing until it is assigned, so every calendar call through it depends on that
    ''' assignment happening first.
    ''' </summary>
    Dim service As CalendarService
    ''' <summary>
    ''' The named colours of GetColors, to which GetClosestColor snaps a picked duty colour.
    ''' </summary>
    Public Colours As Object

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private components As System.ComponentModel.IContainer

End Class
