' Shows a checklist built from the set names given to the constructor, leaving out empty names.
' When Done is clicked, the checked names are copied into an array that callers read through
' SetsName.
Option Explicit On 

Public Class frmMultiSet

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private sSetsName As String()
    Private slist As String()

    ''' <summary>
    ''' Returns the names captured at the last Done click, and Nothing before any click.
    ''' </summary>
    Public ReadOnly Property SetsName() As String()
        Get
            Return slist
        End Get
    End Property

    Public Sub New(ByVal strSetsName As String())
        Me.New()
        sSetsName = strSetsName
    End Sub

    Private Sub frmMultiSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strName As String
        For Each strName In sSetsName
            If strName <> "" Then chkLstSet.Items.Add(strName, False)
        Next
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Dim i As Integer
        Dim oItem As String
        ' A bound of Count - 1 gives exactly Count slots, so no checks gives an empty array.
        Dim strList(chkLstSet.CheckedItems.Count - 1) As String
        For Each oItem In chkLstSet.CheckedItems
            strList(i) = oItem
            i = i + 1
        Next
        slist = strList
    End Sub
End Class
