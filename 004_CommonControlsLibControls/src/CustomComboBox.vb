Imports System.ComponentModel

<Global.System.Drawing.ToolboxBitmap(GetType(CustomComboBox), _
                            "CustomComboBox.bmp")> _
Public Class CustomComboBox
    Inherits ComboBox
    Implements ICleard

#Region "変数定義"
    ''' <summary>
    ''' Names of the public field or property that Create reads from each source object.
    ''' </summary>
    Protected _IdField As String = Nothing          ' IDを取得する項目名

    Protected _NameField As String = Nothing        ' 表示名称を取得する項目名

    ''' <summary>
    ''' Free text with no meaning inside this class.
    ''' </summary>
    Protected _Role As String = Nothing             ' 使用用途である役割

    Protected _CheckOfNotSelect As Boolean = False  ' 未選択チェックの対象とするか否か
#End Region

#Region "プロパティー定義"
    ''' <summary>
    ''' 選択中の項目。CustomComboBoxItemType以外の項目やNothingの場合はNothing
    ''' </summary>
    Public Shadows Property SelectedItem() As CustomComboBoxItemType
        Get
            Return TryCast(MyBase.SelectedItem, CustomComboBoxItemType)
        End Get
        Set(ByVal value As CustomComboBoxItemType)
            MyBase.SelectedItem = value
        End Set
    End Property

    <Category("オリジナル - データ")> _
    <Description("Createメソッドで項目のIDとする項目名です。")> _
    Public Overridable Property IdField() As String
        Get
            Return _IdField
        End Get
        Set(ByVal value As String)
            _IdField = value
        End Set
    End Property

    <Category("オリジナル - データ")> _
    <Description("Createメソッドで項目の表示名称とする項目名です。")> _
    Public Overridable Property NameField() As String
        Get
            Return _NameField
        End Get
        Set(ByVal value As String)
            _NameField = value
        End Set
    End Property

    <Category("オリジナル - 他")> _
    <Description("コンポーネントに持たせる役割を表す文字列です。")> _
    Public Overridable Property Role() As String
        Get
            Return _Role
        End Get
        Set(ByVal value As String)
            _Role = value
        End Set
    End Property

    <Category("オリジナル - 入力チェック")> _
    <Description("未選択チェックの対象とするかどうかです。")> _
    Public Overridable Property CheckOfNotSelect() As Boolean
        Get
            Return _CheckOfNotSelect
        End Get
        Set(ByVal value As Boolean)
            _CheckOfNotSelect = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' 項目作成処理。既存の項目は消去し、各データのIdField・NameFieldの値から項目を作成する
    ''' </summary>
    ''' <param name="aDatas">データ(公開フィールドまたはプロパティーを持つオブジェクトの配列・リスト)</param>
    ''' <param name="aAddBlank">先頭に空白項目(Id、Nameとも空文字)を追加するかどうか</param>
    Public Sub Create(ByVal aDatas As IEnumerable, Optional ByVal aAddBlank As Boolean = False)
        MyBase.BeginUpdate()
        Try
            MyBase.Items.Clear()

            If aAddBlank Then
                MyBase.Items.Add(New CustomComboBoxItemType(String.Empty, String.Empty))
            End If

            For Each data As Object In aDatas
                MyBase.Items.Add(New CustomComboBoxItemType(GetMemberText(data, _IdField), GetMemberText(data, _NameField)))
            Next
        Finally
            MyBase.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' A public field is looked for first, then a public property. Nothing, DBNull or an
    ''' unknown name gives an empty string.
    ''' </summary>
    Private Shared Function GetMemberText(ByVal aData As Object, ByVal aMemberName As String) As String
        If aData Is Nothing OrElse String.IsNullOrEmpty(aMemberName) Then Return String.Empty

        Dim value As Object = Nothing
        Dim field As Reflection.FieldInfo = aData.GetType().GetField(aMemberName)

        If field IsNot Nothing Then
            value = field.GetValue(aData)
        Else
            Dim prop As Reflection.PropertyInfo = aData.GetType().GetProperty(aMemberName)
            If prop IsNot Nothing Then value = prop.GetValue(aData, Nothing)
        End If

        If value Is Nothing OrElse value Is System.DBNull.Value Then Return String.Empty

        Return value.ToString()
    End Function

    ''' <summary>
    ''' Selects the first item whose Id equals aId. When no item matches, the selection is left
    ''' unchanged.
    ''' </summary>
    Public Sub ItemSelect(ByVal aId As String)
        For index As Integer = 0 To MyBase.Items.Count - 1
            Dim item As CustomComboBoxItemType = TryCast(MyBase.Items(index), CustomComboBoxItemType)

            If item IsNot Nothing AndAlso String.Equals(item.Id, aId) Then
                MyBase.SelectedIndex = index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 選択判定処理。項目が選択されていて、そのIdが空でない場合にTrue
    ''' </summary>
    Public Function IsSelected() As Boolean
        Dim item As CustomComboBoxItemType = Me.SelectedItem

        Return item IsNot Nothing AndAlso Not String.IsNullOrEmpty(item.Id)
    End Function

    ''' <summary>
    ''' Removes every item; the text is emptied too, since a DropDown box keeps it otherwise.
    ''' </summary>
    Public Sub Clear() Implements ICleard.Clear
        MyBase.Items.Clear()
        MyBase.Text = String.Empty
    End Sub
End Class
