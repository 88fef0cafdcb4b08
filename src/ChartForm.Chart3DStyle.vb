' Applies a fixed 3D chart style to the chart object passed in as tt1, setting every property by
' late binding. Each property and sub-object name is looked up at runtime through StringTable.bst
' and then written with CallByName, so a wrong table entry raises an error only when that call
' runs, not at compile time. ConfigureChart first copies per-point labels from RowLabels, then
' sets the value scale from _maxValue and fills a repeating color palette. It then writes text
' values, including ComboBox03.Text, and fixed display options typed with ProEssentials enums.
' DataTools.dpb, RowLabels, _maxValue and ComboBox03 are read from the rest of the form, so they
' must hold their values before this is called.
Imports Gigasoft.ProEssentials.Enums

Friend NotInheritable Partial Class ChartForm
    Inherits System.Windows.Forms.Form

    Private Sub ConfigureChart(ByRef tt1 As Object, ByRef tt2 As Object)

        ' The loop counter _currentIndex is not declared in this method, so after the loop it
        ' keeps the value DataTools.dpb where other code can see it. When dpb is 0 the body is
        ' skipped and no labels are written.
        For _currentIndex = 0 To DataTools.dpb - 1
            ' Chart point indices are zero-based while RowLabels is read one ahead, so point 0
            ' gets RowLabels(1) and point dpb-1 gets RowLabels(dpb). RowLabels therefore needs at
            ' least dpb+1 entries. Both loop lines store the same label under two different
            ' indexed properties of one sub-object.
            CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115015), CallType.Let, _currentIndex, RowLabels(_currentIndex + 1))
            CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115125), CallType.Let, _currentIndex, RowLabels(_currentIndex + 1))
        Next

        ' ManualScaleControl.MinMax is selected first, and then the same nested object receives 0
        ' and twice _maxValue, so the bounds come from this code rather than from the data. For
        ' example, a _maxValue of 40 writes 80.
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115082), CallType.Let, ManualScaleControl.MinMax)
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, 0)
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, _maxValue * 2)

        ' Indices 0 to 27 each get a color with alpha 216, so every entry is partly transparent.
        ' Index 0 and index 5 are both pure green, but at strengths 148 and 182.
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 0, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 1, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 2, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 3, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 4, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 5, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 6, Color.FromArgb(216, 182, 0, 0))

        ' The seven colors at 0 to 6 repeat in the same order at 7 to 13, 14 to 20 and 21 to 27,
        ' so index n takes the color of n mod 7. For example, index 23 gives 23 mod 7 = 2 and
        ' matches index 2, the blue (0, 0, 148).
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 7, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 8, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 9, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 10, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 11, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 12, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 13, Color.FromArgb(216, 182, 0, 0))

        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 14, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 15, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 16, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 17, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 18, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 19, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 20, Color.FromArgb(216, 182, 0, 0))

        ' This method writes only 28 palette entries, so indices above 27 are left as the chart
        ' already holds them.
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 21, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 22, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 23, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 24, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 25, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 26, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 27, Color.FromArgb(216, 182, 0, 0))

        ' These text values go to the same sub-object that received the point labels.
        ' ComboBox03.Text is read when the method runs, so a later change of selection is not
        ' reflected until it runs again, and an empty selection writes an empty string.
        CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115158), CallType.Let, StringTable.bst(-1928115142))
        CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928114736), CallType.Let, ComboBox03.Text)
        CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023621), CallType.Let, StringTable.bst(-1928114713))
        CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023638), CallType.Let, StringTable.bst(-1928114700))

        CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928114811), CallType.Let, StringTable.bst(-1928114794))
        ' The values 15 and 336 go to two properties of one nested object reached through two
        ' property reads. They are constants, not values computed from the data.
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114753), CallType.Get), StringTable.bst(-1928114865), CallType.Let, 15)
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114753), CallType.Get), StringTable.bst(-1928114853), CallType.Let, 336)
        CallByName(CallByName(tt1, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928114937), CallType.Let, 2)
        ' Numeric casts such as CType(12, QuickStyle) or CType(3, RotationIncrement) pick enum
        ' members by their underlying value, so their meaning depends on the library's enum
        ' numbering rather than on a named member.
        CallByName(CallByName(tt1, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114924), CallType.Let, RotationDetail.FullDetail)
        ' Three properties of one sub-object all receive the same value, 50.
        CallByName(CallByName(tt1, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928114911), CallType.Let, 50)
        CallByName(CallByName(tt1, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928114881), CallType.Let, 50)
        CallByName(CallByName(tt1, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928023677), CallType.Let, 50)
        CallByName(CallByName(tt1, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121637), CallType.Let, FontSize.Medium)
        CallByName(CallByName(tt1, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121622), CallType.Let, True)
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928121602), CallType.Let, True)
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928023724), CallType.Let, CType(12, QuickStyle))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928121705), CallType.Let, CType(2, GradientStyle))
        CallByName(CallByName(tt1, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928121681), CallType.Let, CType(7, BitmapStyle))
        CallByName(CallByName(tt1, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121669), CallType.Let, True)
        CallByName(CallByName(tt1, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121769), CallType.Let, True)
        ' The same boolean property is set True on three children of one sub-object. Two of the
        ' child names reuse the table entries written as text properties above, but here they are
        ' read as objects under a different parent.
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928115158), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928114736), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121751), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        ' Two options under the same parent object are switched off with False.
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1928121855), CallType.Let, False)
        CallByName(CallByName(CallByName(tt1, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121839), CallType.Get), StringTable.bst(-1928023586), CallType.Let, False)
        CallByName(CallByName(tt1, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121818), CallType.Let, CType(3, RotationIncrement))
        ' Two properties of one sub-object both receive 600.
        CallByName(CallByName(tt1, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121394), CallType.Let, 600)
        CallByName(CallByName(tt1, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121391), CallType.Let, 600)
        CallByName(CallByName(tt1, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121372), CallType.Let, CType(1, RenderEngine))
        ' This repeats the first text write of the block with the same table entries and value,
        ' making it the last property written before the method returns.
        CallByName(CallByName(tt1, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115158), CallType.Let, StringTable.bst(-1928115142))
    End Sub

End Class
