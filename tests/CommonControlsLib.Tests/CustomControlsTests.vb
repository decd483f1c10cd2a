''' <summary>The combo box and date picker the C# forms use from 004.</summary>
Public Class CustomControlsTests

    ''' <summary>A record with public fields, as the table records handed to Create are.</summary>
    Private Class 社員
        Public 社員ID As Integer
        Public 氏名 As String
        Public Sub New(ByVal id As Integer, ByVal name As String)
            社員ID = id
            氏名 = name
        End Sub
    End Class

    <Fact>
    Public Sub ComboBoxCreateAndItemSelect()
        Using cmb As New CustomComboBox With {.IdField = "社員ID", .NameField = "氏名"}
            cmb.Create({New 社員(1, "山田 太郎"), New 社員(2, "鈴木 花子")}, True)
            Assert.Equal({"", "山田 太郎", "鈴木 花子"}, cmb.Items.Cast(Of Object).Select(Function(i) i.ToString()))

            cmb.ItemSelect("2")
            Assert.Equal("鈴木 花子", cmb.SelectedItem.Name)
            Assert.True(cmb.IsSelected())

            ' An unknown id leaves the selection; the blank item counts as not selected.
            cmb.ItemSelect("9")
            Assert.Equal("2", cmb.SelectedItem.Id)
            cmb.SelectedIndex = 0
            Assert.False(cmb.IsSelected())

            cmb.Clear()
            Assert.Equal(0, cmb.Items.Count)
            Assert.Null(cmb.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub DateTimePickerHoldsNoValue()
        Using dtp As New CustomDateTimePicker With {.NullValueSupport = True}
            Dim changes As Integer = 0
            AddHandler dtp.ValueChanged, Sub() changes += 1

            dtp.Value = Nothing
            Assert.True(dtp.IsNothingValue())
            Assert.Equal(" ", dtp.CustomFormat)

            dtp.Value = New Date(2024, 4, 1)
            Assert.False(dtp.IsNothingValue())
            Assert.Equal(New Date(2024, 4, 1), dtp.Value.Value)
            Assert.Equal("yyyy年MM月dd日", dtp.CustomFormat)

            ' Delete clears it when NullValueSupport is on.
            GetType(CustomDateTimePicker).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dtp, {New KeyEventArgs(Keys.Delete)})
            Assert.Null(dtp.Value)
            Assert.Equal(3, changes)
        End Using
    End Sub

End Class
