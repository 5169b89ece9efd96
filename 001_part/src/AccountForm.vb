' Lists the rows of table calCc plus one extra row built from the public Entry fields, and lets
' the user edit the selected row through bound controls. Load reads the table through CLS_DATA,
' appends the new row, binds the list and boxes to the same DataTable and selects that row. Save
' only checks that name and code are filled before closing.
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.DataAccess

Public NotInheritable Class AccountForm

    Dim dataService As CLS_DATA = New CLS_DATA(CONFIG.SystemConnectionString)
    Dim dsTemp As DataSet = New DataSet("dataSource")

    ''' <summary>
    ''' Set these before the form is shown, since Load copies them into the appended row.
    ''' </summary>
    Public EntryName As String
    Public EntryTitle As String
    Public EntryCode As String
    Public EntrySecret As String
    Public EntryType As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AccountForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dataService.SetDataAdapter_("Select calDa,calDb,calDc,calDd,calDe From calCc Order By calDa")
        dataService.DataAdapter.Fill(dsTemp, "calCc")
        ' The new row is added last, so Rows.Count - 1 addresses it; with 3 rows read, it sits at
        ' index 3.
        dsTemp.Tables("calCc").Rows.Add(dsTemp.Tables("calCc").NewRow)
        dsTemp.Tables("calCc").Rows(dsTemp.Tables("calCc").Rows.Count - 1).Item("calDa") = "IRIS"
        dsTemp.Tables("calCc").Rows(dsTemp.Tables("calCc").Rows.Count - 1).Item("calDb") = EntryName
        dsTemp.Tables("calCc").Rows(dsTemp.Tables("calCc").Rows.Count - 1).Item("calDd") = EntryTitle
        dsTemp.Tables("calCc").Rows(dsTemp.Tables("calCc").Rows.Count - 1).Item("") = EntryCode
        dsTemp.Tables("calCc").Rows(dsTemp.Tables("calCc").Rows.Count - 1).Item("") = EntrySecret
        dsTemp.Tables("calCc").Rows(dsTemp.Tables("calCc").Rows.Count - 1).Item("") = EntryType

        EntryList.DataSource = dsTemp.Tables("calCc")
        EntryList.DisplayMember = "calDa"
        ' Selecting the last index makes the bound boxes show the appended row, because the list
        ' and boxes bind to one table and follow one position.
        EntryList.SelectedIndex = dsTemp.Tables("calCc").Rows.Count - 1

        NameTextBox.DataBindings.Add("Text", dsTemp.Tables("calCc"), "calDb")
        TitleTextBox.DataBindings.Add("Text", dsTemp.Tables("calCc"), "calDd")
        CodeTextBox.DataBindings.Add("Text", dsTemp.Tables("calCc"), "")
        SecretTextBox.DataBindings.Add("Text", dsTemp.Tables("calCc"), "")
        TypeComboBox.DataBindings.Add("Text", dsTemp.Tables("calCc"), "")

    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' Either box being empty keeps the form open.
        If NameTextBox.Text = "" Or CodeTextBox.Text = "" Then
            MessageBox.Show("資料庫名稱或帳號不能空白", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Me.Close()
        End If
    End Sub
End Class
