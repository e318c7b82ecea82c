Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Runs a ValidaNET command line as its menu row does (or a job of its main window), closing each modal window the job opens once it is idle
''' (after Inspect has looked at it); the names and captions of the windows seen.
''' </summary>
Public Module Windows

    Public Function Run(ByVal CommandLine As String(), Optional ByVal Inspect As Action(Of Form) = Nothing) As List(Of String)
        Return Run(Sub() ValidaNETStart.Start(New StartupEventArgs(New ReadOnlyCollection(Of String)(CommandLine))), Inspect)
    End Function

    Public Function Run(ByVal Job As Action, Optional ByVal Inspect As Action(Of Form) = Nothing) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Closing As EventHandler = Sub(sender, e)
                                          For Each Window As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                                              Seen.Add(Window.Name & "|" & Window.Text)
                                              If Inspect IsNot Nothing Then Inspect(Window)
                                              Window.Close()
                                          Next
                                      End Sub
        AddHandler Application.Idle, Closing
        Try
            Job()
        Finally
            RemoveHandler Application.Idle, Closing
        End Try
        Return Seen
    End Function

    Public Function Query(ByVal Sql As String, Optional ByVal Estuder As Boolean = False, Optional ByVal Parameters As Hashtable = Nothing) As DataTable
        Dim Database As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject
        With LORVAVEX.PROCNASA.GLOBAL.CONFIG
            Database.ConnectionString = If(Estuder, .EstuderConnectionString, .SystemConnectionString)
        End With
        Return Database.ExecuteDatatable(Sql, Parameters)
    End Function

End Module
