''' <summary>
''' A short guide to the screens.
''' </summary>
Public Class Help
    Inherits Form

    ''' <summary>
    ''' A single read-only text box fills the window, so the guide scrolls both ways inside it and
    ''' the window keeps its 640 by 480 size.
    ''' </summary>
    Private ReadOnly guide As New TextBox

    Public Sub New()
        Text = "Help"
        Size = New Size(640, 480)
        guide.Multiline = True
        guide.ReadOnly = True
        guide.ScrollBars = ScrollBars.Both
        guide.Dock = DockStyle.Fill
        ' String.Join with Environment.NewLine makes one block from the array: each empty string
        ' becomes a blank line between sections, and the two leading spaces indent each section's
        ' lines under its ■ heading.
        guide.Text = String.Join(Environment.NewLine, {
            "【SimpleSQLite の使い方】",
            "",
            "■データベースリスト",
            "  実行ファイルと同じフォルダの db_list.csv に、データベース1つにつき1行、",
            "  「名前,パス」の形で記入します。例）test,C:\data\test.db",
            "  【編集】でリストを開き、保存した後【再読込】をクリックして下さい。",
            "  リストから選んで【選択実行】をクリックすると、そのデータベースを使用します。",
            "  ファイルが無い場合は、新しく作成します。",
            "",
            "■簡単検索",
            "  【簡単検索ワード】で検索文字を入力し、OKで全列から検索します。",
            "  完全一致にチェックすると、セル単位で完全一致した行だけを表示します。",
            "",
            "■検索、管理タブ",
            "  列名編集：【列名】をクリックして列名を変更します。",
            "  データ編集：表の行をクリックし、【編集開始】の後【内容】をクリックして編集、【書込実行】で書き込みます。",
            "  データ追加：【内容】に値を入力し、【データ追加実行】で行を追加します。",
            "  検索：【条件】をクリックして条件を選び、【値1】（範囲のみ）と【値2】を入力して【検索実行】します。",
            "",
            "■列固定",
            "  列固定の数を選ぶと、表の左からその数の列をスクロールしても固定表示します。",
            "  設定はデータベースに保存されます。"})
        Controls.Add(guide)
    End Sub

End Class
