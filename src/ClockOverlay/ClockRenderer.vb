' Holds the clock overlay's shared state as public module fields and turns a time of day into hand
' geometry for drawing. UpdateHands reads Radius, CenterX and CenterY, which must be set first. It
' writes tip, tail and outline coordinates for each hand, plus a copy shifted down and right, into
' fields that callers draw from. ComputeHandAngles gives the same hands as degrees instead of
' coordinates. The Win32 declarations cover hot keys, window styles, GDI device contexts and
' layered-window updates, while WaitMilliseconds and GetManifestStream are small timing and
' resource helpers.
Namespace ClockOverlay
Module ClockRenderer
    Public HandWidth As Single
    Public LabelText, TooltipText, TitleText, StatusText, _
        FooterText, HintText As String
    ''' <summary>
    ''' Geometry written by UpdateHands: angles are radians measured clockwise on screen from 3
    ''' o'clock, lengths are fractions of Radius, and each Cos/Sin pair is computed once so that
    ''' tips and tails can reuse it.
    ''' </summary>
    Public CenterX, CenterY, OffsetCenterX, OffsetCenterY, ScaleFactor, _
    Radius, MinuteHandLength, HourHandLength, TailLength, MinuteTailLength, HourTailLength, _
    SecondHandWidth, MinuteHandWidth, HourHandWidth, SecondAngle, MinuteAngle, HourAngle, _
    SecondAngleOffset, MinuteAngleEnd, MinuteAngleStart, HourAngleEnd, HourAngleStart, SecondCos, _
    SecondSin, MinuteCos, MinuteSin, HourCos, HourSin, SecondOffsetCos, _
    SecondOffsetSin, SecondTailX, SecondTailY, MinuteTailX, MinuteTailY, HourTailX, _
    HourTailY, SecondOffsetTailX, SecondOffsetTailY, SecondTipX, SecondTipY, MinuteTipX, _
    MinuteTipY, HourTipX, HourTipY, SecondOffsetTipX, SecondOffsetTipY As Single
    ''' <summary>
    ''' Four-corner hand outlines filled by UpdateHands in drawing order: 0 is the tip, 1 the side
    ''' point a quarter turn one way, 2 the tail, and 3 the side point a quarter turn the other way,
    ''' so the points trace a kite around the hub. The Offset arrays hold the same shapes moved to
    ''' OffsetCenterX and OffsetCenterY.
    ''' </summary>
    Public HourHandPoints(3), MinuteHandPoints(3), OffsetHourHandPoints(3), OffsetMinuteHandPoints(3) As PointF
    ''' <summary>
    ''' Same tips and tails as the unprefixed fields, but measured from OffsetCenterX and
    ''' OffsetCenterY instead of CenterX and CenterY.
    ''' </summary>
    Public OffsetSecondTailX, OffsetSecondTailY, OffsetMinuteTailX, OffsetMinuteTailY, OffsetHourTailX, _
        OffsetHourTailY, OffsetSecondOffsetTailX, OffsetSecondOffsetTailY, OffsetSecondTipX, OffsetSecondTipY, _
        OffsetMinuteTipX, OffsetMinuteTipY, OffsetHourTipX, OffsetHourTipY, OffsetSecondOffsetTipX, _
        OffsetSecondOffsetTipY As Single
    Public HourPen, MinutePen, SecondPen, TickPen, ShadowPen, _
        FramePen As Pen
    Public HourColor, MinuteColor, SecondColor, BackgroundColor As Color
    Public HourBrush, MinuteBrush, SecondBrush, FaceBrush, ShadowBrush As Brush
    Public WindowPosition As Point
    ''' <summary>
    ''' Primary screen size is captured once, when the module is first used, so later resolution
    ''' changes do not appear in these fields.
    ''' </summary>
    Public ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
    Public ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
    Public StartupPath As String = Application.StartupPath & ""
    Public AssetPath, ConfigPath As String
    Public IsYearMonthBoxFocused, IsDragging, IsTopMost As Boolean

    Public LastMessage As String
    Public HotKeyId As Integer
    Public IsHotKeyRegistered, IsLayered, IsCalendarOpen, IsAboutOpen, IsClickThrough, _
        IsHidden As Boolean
    Public MouseX, MouseY As Integer
    Public TimeFormat, DateFormat, FontName As String
    Public DpiX, DpiY, OffsetX, OffsetY As Integer
    Public ClientBounds, WindowBounds As Rectangle
    Public DirtyRegion, FaceBounds As Rectangle
    Public HandBounds, LastBounds As Rectangle
    Public DragStart, DragOffset As Point
    Public CursorPosition As Point
    Public WindowSize, FaceSize As Drawing.Size
    Public ClockSize As Drawing.Size
    Public AlphaLevel, FadeLevel, Opacity, DimLevel, Brightness, _
        Contrast, Saturation, Scale, Zoom As Single
    Public Rotation, PanOffset, Tilt, Elevation, Bearing, _
        Velocity, Acceleration, Friction, Mass As Single
    Public ModifierKeys, KeyCode As Integer

    ''' <summary>
    ''' RegisterHotKey returns False when the key combination is already registered elsewhere; a
    ''' successful registration sends hot key messages to hWnd under id until UnregisterHotKey is
    ''' called with the same pair.
    ''' </summary>
    Public Declare Auto Function RegisterHotKey Lib "user32.dll" _
    (ByVal hWnd As IntPtr, _
    ByVal id As Integer, _
    ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    Public Declare Auto Function UnregisterHotKey Lib "user32.dll" _
    (ByVal hWnd As IntPtr, ByVal id As Integer) _
    As Boolean

    ''' <summary>
    ''' ShellExecuteA reports success with a return value above 32; smaller values are error codes.
    ''' </summary>
    Public Declare Function ShellExecuteA Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal operation As String, ByVal file As String, ByVal parameters As String, ByVal directory As String, ByVal showCmd As Integer) As Integer

    Public Declare Function CloseHandle Lib "kernel32" Alias "CloseHandle" (ByVal handle As Integer) As Integer
    Public Declare Function ReleaseDC Lib "user32" Alias "ReleaseDC" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    Public Declare Function SetWindowLongA Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, ByVal index As Integer, ByVal newLong As Integer) As Integer
    Public Declare Function SendMessageA Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    Public Declare Function ReleaseCapture Lib "user32" Alias "ReleaseCapture" () As Boolean

    ''' <summary>
    ''' GDI ownership: a DC from GetDC goes back through ReleaseDC, one from CreateCompatibleDC is
    ''' freed with DeleteDC, and a bitmap from CreateCompatibleBitmap is freed with DeleteObject
    ''' once it has been selected out of its DC.
    ''' </summary>
    Public Declare Function GetDC Lib "user32" Alias "GetDC" (ByVal hWnd As Integer) As Integer
    Public Declare Function CreateCompatibleDC Lib "gdi32" Alias "CreateCompatibleDC" (ByVal hDC As Integer) As Integer
    Public Declare Function CreateCompatibleBitmap Lib "gdi32" Alias "CreateCompatibleBitmap" (ByVal hDC As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
    Public Declare Function SelectObject Lib "gdi32" Alias "SelectObject" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer
    Public Declare Auto Function DeleteObject Lib "gdi32.dll" _
    (ByVal hObject As IntPtr) As Integer
    Public Declare Function DeleteDC Lib "gdi32" Alias "DeleteDC" (ByVal hDC As Integer) As Integer

    Public Declare Function GetWindowLongA Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As Integer, ByVal index As Integer) As Integer
    ''' <summary>
    ''' Binds the same SetWindowLongA export as the declaration above under a second name, so both
    ''' calls behave identically.
    ''' </summary>
    Public Declare Function SetWindowLongAAlt Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, ByVal index As Integer, ByVal newLong As Integer) As Integer
    ''' <summary>
    ''' pSize, pptSrc and pBlend are passed by reference, so the API receives pointers to them as it
    ''' expects.
    ''' </summary>
    Public Declare Function UpdateLayeredWindow Lib "user32" Alias "UpdateLayeredWindow" (ByVal hWnd As Integer, ByVal hdcDst As Integer, ByVal pptDst As Integer, ByRef pSize As System.Drawing.Size, ByVal hdcSrc As Integer, ByRef pptSrc As System.Drawing.Point, ByVal crKey As Integer, ByRef pBlend As ArgbBytes, ByVal dwFlags As Integer) As Boolean
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal flags As Integer) As Integer

    ''' <summary>
    ''' Sequential layout keeps the four bytes in declared order, Blue first and Alpha last, and
    ''' that is the byte order UpdateLayeredWindow receives through pBlend.
    ''' </summary>
    Structure ArgbBytes
        Public Blue, Green, Red, Alpha As Byte
    End Structure

    ''' <summary>
    ''' Derives every hand's geometry from the time; hours may run from 0 to 23 because the hour
    ''' angle repeats every 12 hours. With Radius 100 the minute hand is 75 long, the hour hand 54,
    ''' and the second hand reaches 100 with a tail of 23.
    ''' </summary>
    Public Sub UpdateHands(ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer)
        'Figure Los Relojes y componentes
        Try
            MinuteHandLength = 0.75 * Radius
            HourHandLength = 0.54 * Radius
            OffsetCenterX = CenterX + (Radius * 0.018)
            OffsetCenterY = CenterY + (Radius * 0.018)
            TailLength = 0.23 * Radius
            MinuteTailLength = 0.25 * MinuteHandLength
            HourTailLength = 0.25 * HourHandLength
            Dim Acss As Single
            Acss = 0.009 * Radius
            HandWidth = 0.053 * Radius
            SecondHandWidth = 0.025 * Radius
            MinuteHandWidth = 0.07 * MinuteHandLength
            HourHandWidth = 0.12 * HourHandLength
            ' One second is pi/30 radians, and subtracting 15 moves zero from 3 o'clock to the
            ' top: at 0 seconds the angle is -pi/2, so the tip lands at (CenterX, CenterY -
            ' Radius).
            SecondAngle = ((seconds - 15) / 30) * 3.14159265
            MinuteAngle = (minutes + seconds / 60 - 15) / 30 * 3.14159265
            ' An hour is pi/6, or 30 degrees. At 3:00 the angle is -2pi, so cos is 1 and the hour
            ' tip sits HourHandLength to the right of the centre; 15:00 gives 0, which points the
            ' same way.
            HourAngle = (hours + minutes / 60 - 15) / 6 * 3.14159265
            ' Sits 0.2 of a one-second step behind SecondAngle, 1.2 degrees counterclockwise.
            SecondAngleOffset = ((seconds - 15) / 30 * 3.14159265) - 0.2 * 3.14159265 / 30
            ' Subtracting 30 instead of 15 turns the minute angle back a quarter turn, and
            ' subtracting 60 turns it back three quarters, so these two angles stand perpendicular
            ' to the hand on opposite sides and mark where the outline widens.
            MinuteAngleEnd = (minutes + seconds / 60 - 30) / 30 * 3.14159265
            MinuteAngleStart = (minutes + seconds / 60 - 60) / 30 * 3.14159265
            ' On the hour scale, each extra 15 units is 2.5pi, so -30 and -60 land 90 and 270
            ' degrees back from HourAngle, perpendicular to the hour hand on opposite sides.
            HourAngleEnd = (hours + minutes / 60 - 30) / 6 * 3.14159265
            HourAngleStart = (hours + minutes / 60 - 60) / 6 * 3.14159265
            SecondCos = Math.Cos(SecondAngle)
            SecondSin = Math.Sin(SecondAngle)
            MinuteCos = Math.Cos(MinuteAngle)
            MinuteSin = Math.Sin(MinuteAngle)
            HourCos = Math.Cos(HourAngle)
            HourSin = Math.Sin(HourAngle)
            SecondOffsetCos = Math.Cos(SecondAngleOffset)
            SecondOffsetSin = Math.Sin(SecondAngleOffset)
            ' Tails start at the centre and run opposite the tip, hence the subtraction; the
            ' second hand's tail is 0.23 of Radius, and the minute and hour tails are a quarter of
            ' their own hand lengths.
            SecondTailX = CenterX - (TailLength * SecondCos)
            SecondTailY = CenterY - (TailLength * SecondSin)
            MinuteTailX = CenterX - (MinuteTailLength * MinuteCos)
            MinuteTailY = CenterY - (MinuteTailLength * MinuteSin)
            HourTailX = CenterX - (HourTailLength * HourCos)
            HourTailY = CenterY - (HourTailLength * HourSin)
            SecondOffsetTailX = CenterX - (TailLength * SecondOffsetCos)
            SecondOffsetTailY = CenterY - (TailLength * SecondOffsetSin)
            SecondTipX = CenterX + (Radius * SecondCos)
            SecondTipY = CenterY + (Radius * SecondSin)
            MinuteTipX = CenterX + (MinuteHandLength * MinuteCos)
            MinuteTipY = CenterY + (MinuteHandLength * MinuteSin)
            HourTipX = CenterX + (HourHandLength * HourCos)
            HourTipY = CenterY + (HourHandLength * HourSin)
            SecondOffsetTipX = CenterX + (Radius * SecondOffsetCos)
            SecondOffsetTipY = CenterY + (Radius * SecondOffsetSin)
            MinuteHandPoints(0).X = MinuteTipX
            MinuteHandPoints(0).Y = MinuteTipY
            MinuteHandPoints(2).X = MinuteTailX
            MinuteHandPoints(2).Y = MinuteTailY
            ' Side points sit HandWidth + Acss, that is 0.062 of Radius or 6.2 for Radius 100,
            ' from the centre, so the minute and hour outlines have the same width at the hub.
            MinuteHandPoints(3).X = CenterX + ((HandWidth + Acss) * Math.Cos(MinuteAngleEnd))
            MinuteHandPoints(3).Y = CenterY + ((HandWidth + Acss) * Math.Sin(MinuteAngleEnd))
            MinuteHandPoints(1).X = CenterX + ((HandWidth + Acss) * Math.Cos(MinuteAngleStart))
            MinuteHandPoints(1).Y = CenterY + ((HandWidth + Acss) * Math.Sin(MinuteAngleStart))

            HourHandPoints(0).X = HourTipX
            HourHandPoints(0).Y = HourTipY
            HourHandPoints(2).X = HourTailX
            HourHandPoints(2).Y = HourTailY
            HourHandPoints(3).X = CenterX + ((HandWidth + Acss) * Math.Cos(HourAngleEnd))
            HourHandPoints(3).Y = CenterY + ((HandWidth + Acss) * Math.Sin(HourAngleEnd))
            HourHandPoints(1).X = CenterX + ((HandWidth + Acss) * Math.Cos(HourAngleStart))
            HourHandPoints(1).Y = CenterY + ((HandWidth + Acss) * Math.Sin(HourAngleStart))


            ' The offset outlines repeat the same construction around a centre shifted 0.018 of
            ' Radius right and down, 1.8 for Radius 100; angles and lengths are unchanged, so each
            ' point is its unshifted counterpart plus that shift.
            OffsetMinuteHandPoints(0).X = OffsetCenterX + MinuteHandLength * MinuteCos
            OffsetMinuteHandPoints(0).Y = OffsetCenterY + MinuteHandLength * MinuteSin
            OffsetMinuteHandPoints(2).X = OffsetCenterX - MinuteTailLength * MinuteCos
            OffsetMinuteHandPoints(2).Y = OffsetCenterY - MinuteTailLength * MinuteSin
            OffsetMinuteHandPoints(3).X = OffsetCenterX + ((HandWidth + Acss) * Math.Cos(MinuteAngleEnd))
            OffsetMinuteHandPoints(3).Y = OffsetCenterY + ((HandWidth + Acss) * Math.Sin(MinuteAngleEnd))
            OffsetMinuteHandPoints(1).X = OffsetCenterX + ((HandWidth + Acss) * Math.Cos(MinuteAngleStart))
            OffsetMinuteHandPoints(1).Y = OffsetCenterY + ((HandWidth + Acss) * Math.Sin(MinuteAngleStart))

            OffsetHourHandPoints(0).X = OffsetCenterX + HourHandLength * HourCos
            OffsetHourHandPoints(0).Y = OffsetCenterY + HourHandLength * HourSin
            OffsetHourHandPoints(2).X = OffsetCenterX - HourTailLength * HourCos
            OffsetHourHandPoints(2).Y = OffsetCenterY - HourTailLength * HourSin
            OffsetHourHandPoints(3).X = OffsetCenterX + ((HandWidth + Acss) * Math.Cos(HourAngleEnd))
            OffsetHourHandPoints(3).Y = OffsetCenterY + ((HandWidth + Acss) * Math.Sin(HourAngleEnd))
            OffsetHourHandPoints(1).X = OffsetCenterX + ((HandWidth + Acss) * Math.Cos(HourAngleStart))
            OffsetHourHandPoints(1).Y = OffsetCenterY + ((HandWidth + Acss) * Math.Sin(HourAngleStart))

            ' Offset tips and tails likewise equal their unshifted counterparts plus 0.018 of
            ' Radius on each axis.
            OffsetSecondTailX = OffsetCenterX - (TailLength * SecondCos)
            OffsetSecondTailY = OffsetCenterY - (TailLength * SecondSin)
            OffsetMinuteTailX = OffsetCenterX - (MinuteTailLength * MinuteCos)
            OffsetMinuteTailY = OffsetCenterY - (MinuteTailLength * MinuteSin)
            OffsetHourTailX = OffsetCenterX - (HourTailLength * HourCos)
            OffsetHourTailY = OffsetCenterY - (HourTailLength * HourSin)
            OffsetSecondOffsetTailX = OffsetCenterX - (TailLength * SecondOffsetCos)
            OffsetSecondOffsetTailY = OffsetCenterY - (TailLength * SecondOffsetSin)
            OffsetSecondTipX = OffsetCenterX + (Radius * SecondCos)
            OffsetSecondTipY = OffsetCenterY + (Radius * SecondSin)
            OffsetMinuteTipX = OffsetCenterX + (MinuteHandLength * MinuteCos)
            OffsetMinuteTipY = OffsetCenterY + (MinuteHandLength * MinuteSin)
            OffsetHourTipX = OffsetCenterX + (HourHandLength * HourCos)
            OffsetHourTipY = OffsetCenterY + (HourHandLength * HourSin)
            OffsetSecondOffsetTipX = OffsetCenterX + (Radius * SecondOffsetCos)
            OffsetSecondOffsetTipY = OffsetCenterY + (Radius * SecondOffsetSin)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns four angles in degrees from the zero mark: second, minute, hour, and a second angle
    ''' 1.5 degrees behind. For 14:30:20 the result is 120, 182, 435 and 118.5; the hour is not
    ''' reduced below 360, so afternoon times give values from 360 up to 719.5.
    ''' </summary>
    Public Function ComputeHandAngles(ByVal myFecha As Date) As Single()
        'funcion que devuelve en un vector 4 valores; grados de segundo, minuto y hora
        Dim angles As New List(Of Single)
        ' Four placeholders are added first so that the indexed assignments below replace existing
        ' entries rather than fail on an empty list.
        angles.Add(0) : angles.Add(1) : angles.Add(2) : angles.Add(3)
        Try
            'horas de segundos, minutos, horas
            angles(0) = 6 * myFecha.Second
            angles(1) = 6 * myFecha.Minute + 0.1 * myFecha.Second
            angles(2) = 30 * myFecha.Hour + 0.5 * myFecha.Minute
            angles(3) = 6 * myFecha.Second - 1.5
        Catch
        End Try
        Return angles.ToArray
    End Function

    ''' <summary>
    ''' Waits by polling the clock while pumping the message queue with DoEvents, so the window
    ''' keeps repainting, and other event handlers, including ones that call back into this code,
    ''' can run during the wait.
    ''' </summary>
    Public Sub WaitMilliseconds(ByVal milliseconds As Double)
        Dim target As Long
        Dim start As Date
        Try
            start = Date.Now
            ' Ticks are 100 nanoseconds, so one millisecond is 10,000 ticks: 250 ms gives a target
            ' of 2,500,000. Zero or negative input skips the loop.
            target = milliseconds * 10000
            Do While Date.Now.Ticks - start.Ticks < target
                Application.DoEvents()
            Loop
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up an embedded resource in the assembly that contains this module. name must be the
    ''' full manifest name, usually prefixed by the root namespace, and Nothing comes back when no
    ''' resource has that name.
    ''' </summary>
    Public Function GetManifestStream(ByVal name As String) As IO.Stream
        Return System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(name)
    End Function
End Module
End Namespace
