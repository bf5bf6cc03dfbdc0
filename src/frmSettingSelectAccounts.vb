' A modal dialog for choosing account folders: the constructor stores a '/'-separated selection,
' Load splits it and fills the checked list, pre-checking names found in it. Names come from
' folders.txt when that file exists, otherwise from the top-level subfolders of ROOTPATH. OK
' rebuilds the string from the checked items and Cancel sets "-1", and the caller reads either one
' through Accounts after closing.
Option Compare Text
Imports System.IO
Imports System.Text

Public Class frmSettingSelectAccounts
    Dim retAccounts As String

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        retAccounts = "-1"
        ' Close of a modal dialog keeps the form so Accounts can still be read.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        retAccounts = ""
        'チェックされている項目をretAccountsに'/'区切りで格納する
        Dim i As String
        For Each i In chkAccount.CheckedItems
            ' Each name gets a trailing '/', so checking "a" and "b" gives "a/b/", and checking
            ' nothing gives "".
            retAccounts &= i & "/"
        Next
        Me.Close()
    End Sub
    'Option Strict 同時利用不可！！！！

    Private Sub frmSettingSelectAccounts_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Splitting "a/b/" yields {"a","b",""}, and the empty last element matches no folder name.
        Dim accounts() As String = retAccounts.Split("/")

        If File.Exists(ROOTPATH & "\folders.txt") = False Then
            'メアドフォルダのチェックオブジェクトceckListへの格納
            '直下のサブフォルダをチェックリストボックスに格納
            Dim fs = System.IO.Directory.GetDirectories(ROOTPATH, "*", System.IO.SearchOption.TopDirectoryOnly)
            Dim address As String = ""
            For Each Dir As String In fs
                address = System.IO.Path.GetFileName(Dir)
                ' Two folder names are skipped whatever their case, since both sides are
                ' lowercased.
                If address.ToLower <> "puffmailer.exe.webview2" And address.ToLower <> "runtimes" Then
                    ' Array.IndexOf matches case-sensitively, so "A" in the saved list does not
                    ' pre-check folder "a".
                    If Array.IndexOf(accounts, address) > -1 Then
                        chkAccount.Items.Add(address, True)
                    Else
                        chkAccount.Items.Add(address)
                    End If
                End If
            Next
        Else
            Dim sr = New StreamReader(ROOTPATH & "\folders.txt", Encoding.GetEncoding("Shift-jis"))
            Try
                Dim s As String = ""
                Dim st() As String
                Dim address As String = ""

                'メアドフォルダのチェックオブジェクトceckListへの格納
                While sr.Peek >= 0
                    s = Trim(sr.ReadLine)
                    If s <> "" Then
                        st = s.Split(",")
                        ' Keeps only lines whose first field has no backslash after its first
                        ' character, so "\a" is kept and "\a\inbox" is skipped.
                        If st(0).IndexOf("\", 1) = -1 Then
                            address = st(0).Replace("\", "")
                            If Array.IndexOf(accounts, address) > -1 Then
                                chkAccount.Items.Add(address, True)
                            Else
                                chkAccount.Items.Add(address)
                            End If
                        End If
                    End If
                End While
                '閉じる
                sr.Close()
                sr = Nothing
            Catch ex As Exception
                ' Items added before the error stay in the list.
                MsgBox(ex.Message)
                'クローズ
                sr.Close()
                sr = Nothing
            End Try
        End If
    End Sub

    Public Sub New(ByVal strAccounts As String)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' The same field holds the preselection now and the result after OK or Cancel.
        retAccounts = strAccounts
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public ReadOnly Property Accounts() As String
        Get
            Return retAccounts
        End Get
    End Property

End Class
