Imports System.Data.Common

''' <summary>
''' Session values that the menu program sets after log-in, and the shared routines the screen calls.
''' </summary>
Public Module modGlobal
    Public sComponentPath As String = ""
    Public sMenudesc As String = ""
    Public sCompName As String = ""
    Public scompnameprint As String = ""
    Public sUserId As String = ""
    Public sAccess As String = ""
    Public sBranCode As String = ""
    Public snoofbranches As Integer
    Public dtbranches As DataTable
    Public sbranlist As String = ""
    Public sYearTag As String = ""
    Public dsnCompType As String = ""
    Public dsnCompStr As String = ""

    ''' <summary>
    ''' Runs the query through the provider named by its invariant name and returns its rows, with an
    ''' Integer column rowid first, numbered from 1.
    ''' </summary>
    Public Function getdataseq(ByVal sType As String, ByVal sConnStr As String, ByVal sQuery As String) As DataTable
        Dim dbFactory As DbProviderFactory = DbProviderFactories.GetFactory(sType)
        Dim dtTable As New DataTable
        With dtTable.Columns.Add("rowid", GetType(Integer))
            .AutoIncrement = True
            .AutoIncrementSeed = 1
        End With
        Using dbConn As DbConnection = dbFactory.CreateConnection()
            dbConn.ConnectionString = sConnStr
            Dim dbAdapter As DbDataAdapter = dbFactory.CreateDataAdapter()
            dbAdapter.SelectCommand = dbConn.CreateCommand()
            dbAdapter.SelectCommand.CommandText = sQuery
            dbAdapter.Fill(dtTable)
        End Using
        Return dtTable
    End Function

    ''' <summary>
    ''' Divides, giving 0 when the divisor is 0.
    ''' </summary>
    Public Function calcDiv(ByVal dAmount As Double, ByVal dQty As Double) As Double
        If dQty = 0 Then Return 0
        Return dAmount / dQty
    End Function

    ''' <summary>
    ''' Lists the rows of a help and returns the picked row's value of sField, or sText when nothing
    ''' is picked.
    ''' </summary>
    Public Function HelpShow(ByVal sHelpName As String, ByVal sFormName As String, ByVal sText As String, ByVal sField As String, ByVal iBranCode As Integer, ByVal sFilter As String) As String
        Dim sQuery As String = ""
        Select Case sHelpName
            Case "itemcode"
                sQuery = "select itemcode,itemdesc from icitems order by itemcode"
            Case "itembrand"
                sQuery = "select brandcode,branddesc from icitembrands order by brandcode"
        End Select
        Using frmHelp As New HelpList
            frmHelp.DataGridView1.DataSource = getdataseq(dsnCompType, dsnCompStr, sQuery)
            If frmHelp.ShowDialog() = DialogResult.OK Then
                Return frmHelp.DataGridView1.CurrentRow.Cells(sField).Value.ToString
            End If
        End Using
        Return sText
    End Function
End Module
