' Form2 is a settings dialog that loads stored values into its controls, then either writes them
' back or closes without saving. Form2_Load reads each value with GetSetting under regName, and
' Command1_Click writes it back with SaveSetting before closing; Command2 just closes. Both
' methods use the same section names, key names and index mapping, so a saved value comes back
' unchanged on the next load. Combo selections are stored as zero-based indices, not as their
' displayed text. A shared default instance, reached through DefInstance, is recreated whenever
' the previous one has been disposed.
Partial Friend Class Form2
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        ' Only a form created while the shared slot is empty can claim it, so later instances
        ' built with New never replace the default instance.
        If m_vb6FormDefInstance Is Nothing Then
            ' The flag is True only while the DefInstance getter is constructing a form, so that
            ' form registers itself as the default.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' A Form2 built with New outside the getter registers itself only when it is
                    ' the type holding the assembly's entry point. Any exception here, such as
                    ' EntryPoint being Nothing, is swallowed and leaves the slot empty.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

#Region "アップグレード サポート "
    ''' <summary>
    ''' The shared default instance, filled by the constructor or the getter and replaced through
    ''' the setter.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form2
    ''' <summary>
    ''' Read by the constructor to tell a getter-driven construction apart from a plain New.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As Form2
        Get
            ' A disposed form cannot be shown again, so it is replaced by a fresh Form2 rather
            ' than returned.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag must be set before New runs, because the constructor checks it to store
                ' itself in m_vb6FormDefInstance. It is cleared afterwards so later plain
                ' constructions do not take the slot.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Form2()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Form2)
            ' Assigning replaces the default instance outright; assigning Nothing makes the next
            ' Get build a new form.
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region 

    'Scripting を利用するために、プロジェクトへの参照を追加してください。
    Private colREmain(10) As Short
    ''' <summary>
    ''' colREmain keeps the loaded step-size index at slot 0 and color indices at slots 1 to 7, and
    ''' penRemain keeps pen indices at slots 1 to 8. Both are filled only in Form2_Load, and slots 9
    ''' and 10 are never written in this file.
    ''' </summary>
    Private penRemain(10) As Short

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
    End Sub

    Private Sub Combo4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.SelectedIndexChanged
    End Sub

    Private Sub Combo6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.SelectedIndexChanged
    End Sub

    Private Sub Combo8_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo8.SelectedIndexChanged
    End Sub

    Private Sub Combo10_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo10.SelectedIndexChanged
    End Sub

    Private Sub Combo12_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo12.SelectedIndexChanged
    End Sub

    Private Sub Combo14_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo14.SelectedIndexChanged
    End Sub

    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
    End Sub

    Private Sub Combo5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.SelectedIndexChanged
    End Sub

    Private Sub Combo7_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.SelectedIndexChanged
    End Sub

    Private Sub Combo9_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo9.SelectedIndexChanged
    End Sub

    Private Sub Combo11_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo11.SelectedIndexChanged
    End Sub

    Private Sub Combo13_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo13.SelectedIndexChanged
    End Sub

    Private Sub Combo15_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo15.SelectedIndexChanged
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' The four text boxes are saved as typed, with no validation, and Form2_Load puts them
        ' back verbatim.
        SaveSetting(regName, "set", "before", Text1.Text)
        SaveSetting(regName, "set", "after", Text2.Text)
        SaveSetting(regName, "set", "areax", Text3.Text)
        SaveSetting(regName, "set", "areay", Text4.Text)
        ' The step size is saved as the zero-based index into Combo1's six items, so 2 means
        ' "0.025". When nothing is selected the index is -1.
        SaveSetting(regName, "set", "stepsize", Combo1.SelectedIndex)

        ' color1 to color7 come from the even-numbered combos 2 to 14, matching the keys
        ' Form2_Load reads for the same controls.
        SaveSetting(regName, "set", "color1", Combo2.SelectedIndex)
        SaveSetting(regName, "set", "color2", Combo4.SelectedIndex)
        SaveSetting(regName, "set", "color3", Combo6.SelectedIndex)
        SaveSetting(regName, "set", "color4", Combo8.SelectedIndex)
        SaveSetting(regName, "set", "color5", Combo10.SelectedIndex)
        SaveSetting(regName, "set", "color6", Combo12.SelectedIndex)
        SaveSetting(regName, "set", "color7", Combo14.SelectedIndex)

        ' pen1 to pen8 come from the odd-numbered combos 3 to 15, plus Combo17 for pen8.
        SaveSetting(regName, "set", "pen1", Combo3.SelectedIndex)
        SaveSetting(regName, "set", "pen2", Combo5.SelectedIndex)
        SaveSetting(regName, "set", "pen3", Combo7.SelectedIndex)
        SaveSetting(regName, "set", "pen4", Combo9.SelectedIndex)
        SaveSetting(regName, "set", "pen5", Combo11.SelectedIndex)
        SaveSetting(regName, "set", "pen6", Combo13.SelectedIndex)
        SaveSetting(regName, "set", "pen7", Combo15.SelectedIndex)
        SaveSetting(regName, "set", "pen8", Combo17.SelectedIndex)

        ' SaveSetting stores the Boolean as text. _Option2_0 maps to False and the other choice to
        ' True, which is the same mapping Form2_Load uses to pick a button.
        If _Option2_0.Checked Then
            SaveSetting(regName, "protter", "command", False)
        Else
            SaveSetting(regName, "protter", "command", True)
        End If
        ' The same inverse mapping applies here: _Option1_0 is stored as False, and any other
        ' state is stored as True.
        If _Option1_0.Checked Then
            SaveSetting(regName, "protter", "position", False)
        Else
            SaveSetting(regName, "protter", "position", True)
        End If

        ' Settings are written before the close, so a caller that reads them after the dialog ends
        ' sees the new values.
        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub _Option2_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option2_0.CheckedChanged

    End Sub

    Private Sub _Option2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option2_1.CheckedChanged

    End Sub

    ''' <summary>
    ''' This runs once per form instance, so the lists never get duplicate items.
    ''' </summary>
    Private Sub Form2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Serves only as a Case label equal to True, so each Select Case below picks one of its
        ' two option buttons.
        Const vbChecked As Boolean = True
        Dim ii As Boolean
        Dim a As Boolean
        Dim i As Short
        Dim j As String

        ' GetSetting returns a string, and the default False arrives as "False". CBool parses
        ' "True" or "False", and stored text that is neither raises InvalidCastException.
        ii = CBool(GetSetting(regName, "protter", "position", False))
        Select Case ii
            Case False
                _Option1_0.Checked = True
            Case vbChecked
                _Option1_1.Checked = True
        End Select

        ' On first use the default True checks _Option2_1, while the default for position above
        ' checks _Option1_0.
        a = CBool(GetSetting(regName, "protter", "command", True))
        Select Case a
            Case False
                _Option2_0.Checked = True
            Case vbChecked
                _Option2_1.Checked = True
        End Select

        ' The string from GetSetting converts implicitly to Short. With no stored value, index 2
        ' selects "0.025".
        colREmain(0) = GetSetting(regName, "set", "stepsize", 2) : With Combo1
            .Items.Add("0.1")
            .Items.Add("0.05")
            .Items.Add("0.025")
            .Items.Add("0.02")
            .Items.Add("0.0125")
            .Items.Add("0.01")
            ' The stored index must lie from -1 to 5, or assigning SelectedIndex throws
            ' ArgumentOutOfRangeException.
            .SelectedIndex = colREmain(0)
        End With
        ' If a key is missing, the literal default text is shown instead.
        Text1.Text = GetSetting(regName, "set", "before", "IN;IP0,0,$X,$Y;SC0,$X,0,$Y;")
        Text2.Text = GetSetting(regName, "set", "after", "PU;PA0,0;SP0;PG;")
        Text3.Text = GetSetting(regName, "set", "areax", "1189")
        Text4.Text = GetSetting(regName, "set", "areay", "841")

        ' Each list shows 1 to 255, right-aligned to three characters: 7 becomes "  7", 42 becomes
        ' " 42" and 200 stays "200".
        colREmain(1) = GetSetting(regName, "set", "color1", 0) : With Combo2
            For i = 1 To 255
                If i < 10 Then
                    ' Str puts a leading space before positive numbers, so Trim removes it before
                    ' the padding is added.
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            ' List index k shows the number k+1, so default 0 shows "  1". Valid stored indices
            ' run from -1 to 254.
            .SelectedIndex = colREmain(1)
        End With
        ' Each pen key defaults to one less than its number, so pen1 starts on index 0 and shows "
        ' 1". The same holds for each color key.
        penRemain(1) = GetSetting(regName, "set", "pen1", 0) : With Combo3
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(1)
        End With
        colREmain(2) = GetSetting(regName, "set", "color2", 1) : With Combo4
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = colREmain(2)
        End With
        penRemain(2) = GetSetting(regName, "set", "pen2", 1) : With Combo5
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            ' This index comes from a second read of the pen2 setting, which gives the same value
            ' as penRemain(2) unless the store changes between the two reads.
            .SelectedIndex = GetSetting(regName, "set", "pen2", 1)
        End With
        colREmain(3) = GetSetting(regName, "set", "color3", 2) : With Combo6
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = colREmain(3)
        End With
        penRemain(3) = GetSetting(regName, "set", "pen3", 2) : With Combo7
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(3)
        End With
        colREmain(4) = GetSetting(regName, "set", "color4", 3) : With Combo8
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = colREmain(4)
        End With
        penRemain(4) = GetSetting(regName, "set", "pen4", 3) : With Combo9
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(4)
        End With
        colREmain(5) = GetSetting(regName, "set", "color5", 4) : With Combo10
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = colREmain(5)
        End With
        penRemain(5) = GetSetting(regName, "set", "pen5", 4) : With Combo11
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(5)
        End With
        colREmain(6) = GetSetting(regName, "set", "color6", 5) : With Combo12
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = colREmain(6)
        End With
        penRemain(6) = GetSetting(regName, "set", "pen6", 5) : With Combo13
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(6)
        End With
        colREmain(7) = GetSetting(regName, "set", "color7", 6) : With Combo14
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = colREmain(7)
        End With
        penRemain(7) = GetSetting(regName, "set", "pen7", 6) : With Combo15
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(7)
        End With
        ' pen8 defaults to index 7, shown as "  8", and it is the only pen list without a matching
        ' color list.
        penRemain(8) = GetSetting(regName, "set", "pen8", 7) : With Combo17
            For i = 1 To 255
                If i < 10 Then
                    j = "  " & Trim(Str(i))
                ElseIf i < 100 Then
                    j = " " & Trim(Str(i))
                Else
                    j = "" & Trim(Str(i))
                End If
                .Items.Add(j)
            Next i
            .SelectedIndex = penRemain(8)
        End With
    End Sub

    Private Sub _Option1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option1_1.CheckedChanged

    End Sub

    Private Sub _Option1_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option1_0.CheckedChanged

    End Sub
End Class
