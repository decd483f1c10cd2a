''' <summary>
''' CustomComboBoxの項目。表示はName、値はId (DisplayMember="Name"、ValueMember="Id")
''' </summary>
Public Class CustomComboBoxItemType

    Protected _Id As String         ' 項目のID

    Protected _Name As String       ' 表示名称

    ''' <summary>
    ''' Free code kept beside Id; for example the customer id when Id holds the customer code.
    ''' </summary>
    Public _Code As String

    ''' <summary>
    ''' インスタンスを生成します。
    ''' </summary>
    ''' <param name="aId">ID</param>
    ''' <param name="aName">表示名称</param>
    Public Sub New(ByVal aId As String, ByVal aName As String)
        _Id = aId
        _Name = aName
    End Sub

    ''' <summary>
    ''' ID
    ''' </summary>
    Public Property Id() As String
        Get
            Return _Id
        End Get
        Set(ByVal value As String)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' 表示名称
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    ''' <summary>
    ''' The list shows Name even when DisplayMember is not set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _Name
    End Function
End Class
