' Stand-in for Outlook's automation object (CreateObject("Outlook.Application")), which is not on
' this machine. CreateItem(0) gives a mail; Display writes the draft (To, Subject, the attached
' paths, Body) as a text file "Mailentwurf_<To>.txt" into the working folder.
Imports System.Runtime.InteropServices

Namespace Global.Outlook

    <ProgId("Outlook.Application")>
    Public Class Application
        Public Function CreateItem(itemType As Integer) As MailItem
            Return New MailItem()
        End Function
    End Class

    Public Class MailItem
        Public [To] As String
        Public Subject As String
        Public Body As String
        Public ReadOnly Attachments As New Attachments()

        Public Sub Display()
            Dim Name = "Mailentwurf_" & [To] & ".txt"
            Dim Number = 1
            While IO.File.Exists(Name)
                Number += 1
                Name = "Mailentwurf_" & [To] & "_" & Number & ".txt"
            End While
            IO.File.WriteAllText(Name, "To: " & [To] & vbLf & "Subject: " & Subject & vbLf &
                                 String.Join("", Attachments.Paths.Select(Function(p) "Attachment: " & p & vbLf)) & vbLf & Body)
        End Sub
    End Class

    Public Class Attachments
        Public ReadOnly Paths As New List(Of String)

        Public Sub Add(source As String)
            Paths.Add(source)
        End Sub
    End Class

End Namespace
