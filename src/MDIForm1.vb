' Runs a caller-supplied SQL query over the shared connection Cn and copies result columns into
' form-level string lists. Pub_Logs refills Mydata from the first column. Pub_Logs1 refills
' Mydata1 from the first column and replaces Lbplotname and Wellmarker with the third and fourth
' columns. Errors are shown in a message box, not rethrown.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Steema.TeeChart
Imports System.Deployment.Application
Imports NetOffice

Partial Public Class MDIForm1
    Private Cn As OleDbConnection
    Private Mydata, Mydata1, Lbplotname, Wellmarker As New List(Of String)

    Sub Pub_Logs1(_sql As String)

        Try


            Dim da As OleDbDataAdapter
            Dim ds As New DataSet

            da = New OleDbDataAdapter(_sql, Cn)

            da.Fill(ds, "mytable")
            Dim dtColors1 As DataTable = ds.Tables("mytable")

            Mydata1.Clear()

            Lbplotname.Clear()
            Wellmarker.Clear()

            Dim plotname As New List(Of String)
            Dim wellmarkername As New List(Of String)

            For Each row As DataRow In dtColors1.Rows

                Dim index As Integer = 0
                Mydata1.Add(row(index).ToString)
                ' The results need at least four columns; with fewer, this line throws and Mydata1
                ' is left partly filled.
                plotname.Add(row(2).ToString)
                wellmarkername.Add(row(3).ToString)
            Next

            ' New lists replace the old ones, so any reference to the previous instances sees them
            ' stay cleared.
            Lbplotname = plotname
            Wellmarker = wellmarkername

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Sub Pub_Logs(_sql As String)

        Try


            Dim da As OleDbDataAdapter
            Dim ds As New DataSet

            da = New OleDbDataAdapter(_sql, Cn)

            da.Fill(ds, "mytable")
            Dim dtColors As DataTable = ds.Tables("mytable")

            Mydata.Clear()


            Dim index As Integer = 0
            For Each row As DataRow In dtColors.Rows
                Mydata.Add(row(index).ToString)
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

End Class
