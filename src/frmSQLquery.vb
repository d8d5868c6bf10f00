Public Class frmSQLquery

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private mDataConx As System.Data.OleDb.OleDbConnection

    Public WriteOnly Property Connection() As System.Data.OleDb.OleDbConnection
        Set(ByVal Value As System.Data.OleDb.OleDbConnection)
            mDataConx = Value
        End Set
    End Property

    Private mdsResults As New DataSet
    Private mdsEmpty As New DataSet

    Private Sub tSQL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tSQL.KeyPress
        ' Only Enter runs the query. Other keys go on into the multiline box, so the statement can
        ' span several lines.
        If e.KeyChar = Chr(Keys.Enter) Then
            Dim lStartTicks As Long = Now.Ticks
            statBar.Panels(0).Text = "Query executing. Please wait ..."
            ' Reset drops the tables of the last query too, so Tables(0) has only the columns the
            ' next Fill loads.
            mdsResults.Reset()

            ' The adapter opens mDataConx for the Fill if it is closed. Connection must be set
            ' before the first query.
            Dim da As New System.Data.OleDb.OleDbDataAdapter("", mDataConx)

            Try
                da.SelectCommand.CommandText = Trim(tSQL.Text)
                da.Fill(mdsResults)
                dgResults.DataSource = mdsResults.Tables(0)
                dgResults.CaptionText = mdsResults.Tables(0).TableName
                statBar.Panels(0).Text = "Done. (" & mdsResults.Tables(0).Rows.Count & " rows selected)"

            Catch ex As Exception
                MsgBox(ex.Message)
                statBar.Panels(0).Text = "Error"
            End Try
            ' Ticks are 100 ns each, so dividing by 10000 gives milliseconds: 25,000,000 ticks
            ' shows 2500 msecs. This runs after errors too.
            statBar.Panels(1).Text = CInt((Now.Ticks - lStartTicks) / 10000) & " msecs"
        End If

    End Sub

    Private Sub frmSQLquery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ReInitGrid()
        'due to some bug in ms dbgrid
        dgResults.Dispose()
        dgResults = New DataGrid
        Me.Controls.Add(dgResults)
        dgResults.BringToFront()
        dgResults.Dock = DockStyle.Fill
    End Sub

End Class
