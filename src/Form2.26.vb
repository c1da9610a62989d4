Option Strict Off
Option Explicit On

Partial Friend Class Form2

    Private components As System.ComponentModel.IContainer

    ''' <summary>Blue view frame of the ×2 mode (Check1): drawn by Shape2_Vew.</summary>
    Public Shape2 As Module1.Shape
    ''' <summary>Coordinate-correction marker: Left/Top now, Width/Height the previous position.</summary>
    Private Shape4 As Module1.Shape
    ''' <summary>Left/right and top/bottom pixel edges of the Shape2 frame.</summary>
    Public xL() As Single
    Public yL() As Single
    ''' <summary>Start of a Shape2 frame drag: -1 while no drag, 0 after MouseUp.</summary>
    Private XDS, YDS As Single
    ''' <summary>Last mouse point while dragging the arrow group (XYES(0) = -1: no drag) and the balloon.</summary>
    Private XYES() As Short
    Private UrlXY() As Short
    ''' <summary>Panel1 drag origin (Ymap &lt;&gt; 0 marks a drag) and Panel1's position at its start.</summary>
    Private Xmap, Ymap As Single
    Private OTop, OLef As Integer
    ''' <summary>Last hover position, so hit tests run only when the mouse has moved.</summary>
    Private w, ab As Single
    ''' <summary>Plane-rectangular zone number shown by MD.</summary>
    Private Keizu As Short
    ''' <summary>Transmission line name (0), tower number (1) under the cursor, and the trimmed name (2).</summary>
    Public 送電線名() As String
    ''' <summary>NMEA fix: 0 hhmmss, 1 lat, 2 lon, 3 quality, 4 altitude, 5 heading, 6 speed km/h.</summary>
    Public GPSDt() As Double
    Private GPSF As Boolean
    ''' <summary>Correction slots that move together, and the last index used (-1: none).</summary>
    Private XYZ_SNo() As Integer
    Private XYZ_SNoN As Short
    Private Kei_SNoN As Short
    ''' <summary>Grab point of PictureBox8, as P7xy is for PictureBox7.</summary>
    Private P8xy() As Short
    Private MButton As Short

End Class
