''' <summary>
''' The rules the effects and settings rest on: window geometry, the animation curves and the
''' settings file.
''' </summary>
Public Class rules_tests
    <Fact>
    Public Sub rect_inside_and_intersection_as_window_shift_reads_them()
        ' The arguments are left, top, right and bottom. Offset(10, -20) moves all four, turning
        ' (100, 100, 400, 300) into (110, 80, 410, 280).
        Dim active As New nlib.Rect(100, 100, 400, 300)
        Assert.True(active.is_inside(New nlib.Rect(150, 150, 200, 200)))
        ' Left 50 lies outside the active rectangle's left edge at 100, so this one is not inside.
        Assert.False(active.is_inside(New nlib.Rect(50, 150, 200, 200)))
        ' is_inside is not symmetric: the larger rectangle does not fit in the smaller.
        Assert.False(New nlib.Rect(150, 150, 200, 200).is_inside(active))
        ' The shared area runs from 350 to 400 across and from 250 to 300 down.
        Assert.True(active.is_intersection(New nlib.Rect(350, 250, 500, 500)))
        ' Windows that only touch share no area.
        Assert.False(active.is_intersection(New nlib.Rect(400, 100, 500, 300)))
        ' This one meets the active rectangle only along y = 300, so it shares no area.
        Assert.False(active.is_intersection(New nlib.Rect(100, 300, 400, 400)))
        active.Offset(10, -20)
        Assert.Equal(New nlib.Rect(110, 80, 410, 280), active)
    End Sub

    <Fact>
    Public Sub curves_start_at_zero_and_reverse_ones_come_back()
        ' The loop covers every member of the enum, so a new curve is checked as well. The reverse
        ' curves are those at or after reverse_parabole in the enum's numeric order.
        For Each curve As nlib.lib_animate.bezier_curve In [Enum].GetValues(GetType(nlib.lib_animate.bezier_curve))
            Dim reverse As Boolean = curve >= nlib.lib_animate.bezier_curve.reverse_parabole
            ' The last argument is the number of decimal places the doubles must agree to.
            Assert.Equal(0.0, nlib.lib_animate.cubic_bezier(0, curve), 6)
            Assert.Equal(If(reverse, 0.0, 1.0), nlib.lib_animate.cubic_bezier(1, curve), 6)
            If reverse Then Assert.Equal(1.0, nlib.lib_animate.cubic_bezier(0.5, curve), 6)
        Next
        ' The timing curves keep rising.
        Assert.True(nlib.lib_animate.cubic_bezier(0.3, nlib.lib_animate.bezier_curve.easy_out) > nlib.lib_animate.cubic_bezier(0.3, nlib.lib_animate.bezier_curve.easy_in))
    End Sub

    <Fact>
    Public Sub settings_file_round_trip_and_defaults()
        ' A fresh GUID folder means no earlier file can be read, so "ef" falls back to its
        ' default, Nothing.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "settings.ini")
        Dim first As New nlib.lib_database(path)
        Assert.Null(first.getValueIntegerArray("ef", Nothing))
        Assert.True(first.getValueBoolean("fem", True))
        first.setValueIntegerArray("ef", {1001, 1005})
        first.setValue("fem", CStr(True))
        first.setValue("clr", "-16776961")
        ' "1,x" does not parse, so it later gives the {7} default as an array and False as a
        ' Boolean.
        first.setValue("bad", "1,x")
        first.save()
        ' The drop comes after save, so it never reaches the file and second still reads "clr".
        first.dropValue("clr")
        Dim second As New nlib.lib_database(path)
        Assert.Equal({1001, 1005}, second.getValueIntegerArray("ef", Nothing))
        Assert.True(second.getValueBoolean("fem", False))
        Assert.Equal("-16776961", second.getValue("clr"))
        Assert.Equal({7}, second.getValueIntegerArray("bad", {7}))
        Assert.False(second.getValueBoolean("bad", False))
    End Sub
End Class
