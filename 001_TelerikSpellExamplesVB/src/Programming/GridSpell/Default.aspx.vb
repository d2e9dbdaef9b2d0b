' Shows the News table from a Jet database file in the page's folder in an editable DataGrid.
' Every read and write opens its own connection through CreateConnection. ReadAllRecords rebinds
' the grid from a fresh SELECT and ends every edit, cancel, update and delete handler, so the grid
' reflects the table and the current EditItemIndex. Each handler sets EditItemIndex first and then
' rebinds.
Imports System.Data.OleDb
Imports System.Web.UI.WebControls

Namespace Programming.GridSpell
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected RadSpell1 As Global.Telerik.WebControls.RadSpell
        Protected MyDataGrid As Global.System.Web.UI.WebControls.DataGrid

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If Not Page.IsPostBack Then
                ReadAllRecords()
            End If
        End Sub
       

        ''' <summary>
        ''' Returns a connection that is already open; the caller owns it and must close it.
        ''' </summary>
        Private Function CreateConnection() As OleDbConnection
            Dim myConnect As OleDbConnection
            myConnect = New OleDbConnection()
            ' Request.MapPath resolves News.mdb against the folder of the current request, so the
            ' file has to sit beside this page.
            myConnect.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" + Request.MapPath("News.mdb") + ";" & "User ID=;Password=;"
            myConnect.Open()
            Return myConnect
        End Function 'CreateConnection

        Private Sub ReadAllRecords()
            Dim myConnect As OleDbConnection = CreateConnection()
            Dim myCommand As OleDbCommand
            myCommand = New OleDbCommand("SELECT NewsID, NewsDate, NewsText FROM News", myConnect)
            ' DataBind reads every row from the reader at this point, which is why the connection
            ' can be closed on the next line.
            MyDataGrid.DataSource = myCommand.ExecuteReader()
            MyDataGrid.DataBind()
            myConnect.Close()
        End Sub 'ReadAllRecords

        Public Sub MyDataGrid_Edit(ByVal sender As Object, ByVal e As DataGridCommandEventArgs)
            ' The grid only renders the chosen row in edit mode after a rebind; clicking Edit on
            ' the third row, for example, sets EditItemIndex to 2.
            MyDataGrid.EditItemIndex = e.Item.ItemIndex
            ReadAllRecords()
        End Sub 'MyDataGrid_Edit

        Public Sub MyDataGrid_Cancel(ByVal sender As Object, ByVal e As DataGridCommandEventArgs)
            ' -1 means that no row is in edit mode.
            MyDataGrid.EditItemIndex = -1
            ReadAllRecords()
        End Sub 'MyDataGrid_Cancel

        Public Sub MyDataGrid_Update(ByVal sender As Object, ByVal e As DataGridCommandEventArgs)
            ' Both controls are found by ID inside the edited row; if one is absent, CType yields
            ' Nothing and reading .Text throws.
            Dim content As String = CType(e.Item.FindControl("textBox1"), TextBox).Text
            Dim id As String = CType(e.Item.FindControl("IdLabel"), Label).Text
            Dim myConnect As OleDbConnection = CreateConnection()
            Dim myCommand As OleDbCommand



            ' add the current date to the content
            myCommand = New OleDbCommand("UPDATE News SET " & "NewsDate = Now(), NewsText = @content WHERE NewsID = @nid", myConnect)

            ' OleDb binds parameters by position, not by name, so content must be added before nid
            ' to fill the placeholders in the order they appear in the SQL.
            myCommand.Parameters.Add("content", content)
            myCommand.Parameters.Add("nid", id)
            Try
                myCommand.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            myConnect.Close()
            ' Leaving edit mode before the rebind shows the updated row as a plain row again.
            MyDataGrid.EditItemIndex = -1
            ReadAllRecords()
        End Sub 'MyDataGrid_Update

        Public Sub MyDataGrid_Delete(ByVal sender As Object, ByVal e As DataGridCommandEventArgs)
            Dim id As String = CType(e.Item.FindControl("IdLabel"), Label).Text
            Dim myConnect As OleDbConnection = CreateConnection()
            Dim myCommand As OleDbCommand
            myCommand = New OleDbCommand("DELETE FROM News WHERE NewsID = @nid", myConnect)
            myCommand.Parameters.Add("nid", id)
            ' Finally closes the connection even when the delete fails; the exception still
            ' propagates and the rebind below is skipped.
            Try
                myCommand.ExecuteNonQuery()
            Finally
                myConnect.Close()
            End Try

            ReadAllRecords()
        End Sub 'MyDataGrid_Delete

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


        
        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
