' Turns DataRows into typed records. setData creates one T per row, lets it load itself through
' SetValue, and keeps the list, which getData returns whole or by index.
Namespace Accessor.Db

    Friend MustInherit Class DataSetControler(Of T As {CommonClassLib.Types.Db.Tables.ITableDataSet, New})
        Implements IDataSetControler(Of T)

#Region "フィールド"

        Protected dataSet As List(Of T)

#End Region

#Region "関数"
        Protected Sub New()

            dataSet = New List(Of T)
            Me.clear()

        End Sub

        Public Sub clear() Implements IDataSetControler(Of T).clear

            dataSet = New List(Of T)

        End Sub

        Protected Friend Sub setData(ByVal datas As System.Data.DataRowCollection) Implements IDataSetControler(Of T).setData


            Try

                Me.clear()

                ' データ読み込み
                For Each Item As DataRow In datas
                    Dim data As New T
                    data.SetValue(Item)
                    dataSet.Add(data)
                Next

            Catch ex As Exception
                ' On any failure the partly filled list is thrown away, so callers never see half
                ' a result.
                Me.clear()
                Throw ex
            End Try

        End Sub

        Public Function getData() As List(Of T) Implements IDataSetControler(Of T).getData
            ' Returns the live list, not a copy, so changes made by the caller show up here too.
            Return dataSet
        End Function
        Protected Function getData(ByVal index As Integer) As T Implements IDataSetControler(Of T).getData
            ' An index outside the list throws ArgumentOutOfRangeException.
            Return dataSet(index)
        End Function
#End Region

    End Class


End Namespace
