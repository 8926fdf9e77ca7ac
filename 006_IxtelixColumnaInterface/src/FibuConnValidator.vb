''' <summary>
''' Checks the selected business year's accounting connection before use: that one exists, that its
''' date range overlaps the year, and that it names a number range. CheckAll3 runs the checks in
''' that order, stops at the first failure and sets errorMsg only then. The private checks call
''' Single, so they rely on CheckHasFibuCon having passed first.
''' </summary>
Public Class FibuConnValidator
    Private _app As Api.Application

    Public Sub New(app As Api.Application)
        _app = app
    End Sub

    Public Function CheckHasFibuCon() As Boolean
        Return _app.SelectedBusinessYear.FibuConnections.SingleOrDefault IsNot Nothing
    End Function

    Private Function CheckGjahr() As Boolean

        Dim bYear = _app.SelectedBusinessYear
        Dim fibuCon = _app.SelectedBusinessYear.FibuConnections.Single()
        ' The comparisons are strict, so a connection ending exactly on the year's first day does
        ' not count as overlapping.
        Dim gjOnwards = fibuCon.DateTo > bYear.Beginning
        Dim gjUpTo = fibuCon.DateFrom < bYear.Ending

        Return gjOnwards And gjUpTo
    End Function

    Private Function CheckNrKreis() As Boolean
        Return _
            Not String.IsNullOrWhiteSpace(_app.SelectedBusinessYear.FibuConnections.Single().NumberRange)
    End Function


    Public Function CheckAll3(ByRef errorMsg As String) As Boolean
        If Not CheckHasFibuCon() Then
            errorMsg = "Kein Fibu-Verzeichnis angegeben."
            Return False
        ElseIf Not CheckGjahr() Then
            Dim bYear = _app.SelectedBusinessYear
            errorMsg = String.Format("Das Fibu-Verzeichnis liegt ausserhalb des Anlagenbuchhaltungs-GJs({0:MM.yyyy} - {1:MM.yyyy}).", bYear.Beginning, bYear.Ending)
            Return False
        ElseIf Not CheckNrKreis() Then
            errorMsg = "Kein gültigen NrKreis ausgewählt"
            Return False
        End If
        Return True
    End Function
End Class
