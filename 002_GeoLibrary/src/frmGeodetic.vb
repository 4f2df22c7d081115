''' <summary>
''' Shows the ellipsoid, map projection and datum shift to WGS 84 that the caller placed in the
''' public fields, as one read-only report in a single text box. The report is assembled once in a
''' StringBuilder during Load, so values changed after the form has loaded are not shown. Stored
''' units are converted only for display: radians become degrees, and rotations become arc-seconds.
''' </summary>
Public Class frmGeodetic
    ''' <summary>
    ''' Caller sets these before showing the dialog; the dialog only shows them.
    ''' </summary>
    Public ActiveEllipsoid As Ellipsoid
    Public ActiveProjection As ProjectionParam
    Public ActiveConv As ConversionParameters
    Public IsDatumAvail As Boolean

    Private Sub frmGeodetic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim t As New System.Text.StringBuilder
        ' Only the heading differs here. When IsDatumAvail is False, the same fields are still
        ' printed, holding whatever values the caller passed.
        If IsDatumAvail Then
            t.AppendLine("Geodetic parameters are defined.")
        Else
            t.AppendLine("Geodetic parameters are NOT defined (defaults shown).")
        End If
        t.AppendLine()
        t.AppendLine("Ellipsoid: " & ActiveEllipsoid.Name & " (" & ActiveEllipsoid.ID & ")")
        t.AppendLine("  Semi Mayor Axis: " & Format(ActiveEllipsoid.SemiMayorAxis, "0.000") & " " & ActiveEllipsoid.Unit)
        t.AppendLine("  Inverse Flattening: " & Format(ActiveEllipsoid.InvFlattening, "0.000000000"))
        t.AppendLine()
        ' Angles are stored in radians and shown in degrees, as in frmProjection.
        t.AppendLine("Projection: " & ActiveProjection.Method)
        ' The zone line appears only when Method equals "UTM". Every other method still lists all
        ' the projection fields below, whether that method uses them or not.
        If ActiveProjection.Method = "UTM" Then
            t.AppendLine("  Zone: " & ActiveProjection.UTMzone & If(ActiveProjection.IsNorthHemisphere, " North", " South"))
        End If
        ' For example, a LatOrigin of π/4 rad prints as 45.000000°.
        t.AppendLine("  Latitude of Origin: " & Format(RadDeg(ActiveProjection.LatOrigin), "0.000000") & "°")
        t.AppendLine("  Longitude of Origin: " & Format(RadDeg(ActiveProjection.LongOrigin), "0.000000") & "°")
        t.AppendLine("  1st / 2nd Parallel: " & Format(RadDeg(ActiveProjection.FirstParallel), "0.000000") & "° / " & Format(RadDeg(ActiveProjection.SecondParallel), "0.000000") & "°")
        t.AppendLine("  Scale Factor at Origin: " & Format(ActiveProjection.OriginScale, "0.000000000"))
        t.AppendLine("  False Easting / Northing: " & Format(ActiveProjection.FalseEasting, "0.000") & " / " & Format(ActiveProjection.FalseNorthing, "0.000") & " m")
        t.AppendLine()
        ' Rotations are shown in arc-seconds, as in frmConvParam.
        t.AppendLine("Datum Shift to WGS 84: " & ActiveConv.Method)
        t.AppendLine("  dX / dY / dZ: " & Format(ActiveConv.DeltaX, "0.0000") & " / " & Format(ActiveConv.DeltaY, "0.0000") & " / " & Format(ActiveConv.DeltaZ, "0.0000") & " m")
        ' Worked example: a rotation of 1e-6 rad becomes 5.72958e-5° through RadDeg, and times
        ' 3600 it prints as 0.206265 sec.
        t.AppendLine("  rX / rY / rZ: " & Format(RadDeg(ActiveConv.RotationXrad) * 3600, "0.000000") & " / " & Format(RadDeg(ActiveConv.RotationYrad) * 3600, "0.000000") & " / " & Format(RadDeg(ActiveConv.RotationZrad) * 3600, "0.000000") & " sec")
        ' ScaleFactorPPM is printed as stored, with no conversion, unlike the rotations above.
        t.AppendLine("  Scale: " & Format(ActiveConv.ScaleFactorPPM, "0.000000") & " ppm")
        t.AppendLine("  Rotation Point: " & Format(ActiveConv.RotationPointX, "0.000") & " / " & Format(ActiveConv.RotationPointY, "0.000") & " / " & Format(ActiveConv.RotationPointZ, "0.000") & " m")
        tbGeodetic.Text = t.ToString
        tbGeodetic.SelectionStart = 0
    End Sub

End Class
