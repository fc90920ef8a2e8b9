' Supplies shared gradient definitions for custom painting, plus a helper that fills a rectangle
' with a translucent vertical gray gradient. The public ColorBlend fields and text colors keep
' only their default contents until InitColors fills them, so InitColors has to run before
' painting code hands a blend to a brush's InterpolationColors. Failure comes back as a False
' result rather than an exception. Most blends share stops at 0, 0.4, 0.8 and 1, while DrawBG
' builds its own blend on every call.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D

Module velnedexColors
    '******************************************
    'Purpose: Provide base color consistent with the XP Unified-ish theme
    'and shortcuts to assist gradient rendering
    '******************************************

    'This module provides pre-computed gradient structures
    'used during various rendering processes.
    Public cbStar As New ColorBlend()
    Public cbStarDim As New ColorBlend()

    Public cbButtonNormal As New ColorBlend()
    Public cbButtonDisabled As New ColorBlend()
    Public cbButtonMouseOver As New ColorBlend()
    Public cbButtonMouseDown As New ColorBlend()

    Public cbToolbar As New ColorBlend()
    Public cbToolbarDimmed As New ColorBlend()
    Public cbTabGlow As New ColorBlend()
    '====================================
    Public ToolbarTextColor As Color
    Public ButtonTextColor As Color
    '====================================

    '*****************
    Public Function InitColors() As Boolean
        '*****************

        Try
            '-----------------------------
            With cbTabGlow
                ' A blend needs Colors and Positions of equal length, starting at 0 and ending at
                ' 1, or assigning it to InterpolationColors throws; here white leads to green at
                ' the middle and yellow-green at the far edge.
                .Colors = New Color() {FromArgb(255, 255, 255), FromArgb(100, 200, 20), FromArgb(200, 255, 0)}
                .Positions = New Single() {0.0F, 0.5F, 1.0F}
            End With
            '----------------------------

            '-----------------------------
            ToolbarTextColor = Color.White
            ButtonTextColor = Color.White
            '-----------------------------

            '-----------------------------
            'toolbar colors
            'normal
            With cbToolbar
                .Colors = New Color() {FromArgb(255, 255, 255), FromArgb(20, 100, 200), FromArgb(0, 200, 255), FromArgb(30, 70, 170)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With

            'dimmed
            With cbToolbarDimmed
                ' Each non-white stop is the matching cbToolbar stop scaled to 80 percent, so
                ' 20,100,200 becomes 16,80,160 and 0,200,255 becomes 0,160,204.
                .Colors = New Color() {FromArgb(255, 255, 255), FromArgb(16, 80, 160), FromArgb(0, 160, 204), FromArgb(24, 56, 136)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With
            '-----------------------------

            '-----------------------------
            'button colors
            'normal 
            With cbButtonNormal
                .Colors = New Color() {FromArgb(206, 210, 217), FromArgb(170, 175, 184), FromArgb(196, 198, 203), FromArgb(243, 244, 247)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With

            '-----------------------------

            'star colors
            With cbStar
                .Colors = New Color() {FromArgb(255, 255, 255), FromArgb(200, 200, 50), FromArgb(255, 255, 100), FromArgb(170, 170, 30)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With

            With cbStarDim
                .Colors = New Color() {FromArgb(255, 255, 255), FromArgb(200, 200, 200), FromArgb(255, 255, 255), FromArgb(170, 170, 170)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With
            'disabled
            With cbButtonDisabled
                .Colors = New Color() {FromArgb(255, 255, 255), FromArgb(106, 106, 106), FromArgb(200, 200, 200), FromArgb(90, 90, 90)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With


            'mouse over - forehand button
            With cbButtonMouseOver
                ' With four arguments FromArgb takes alpha first, so alphas of 65 to 100 make this
                ' hover blend translucent over whatever is already painted.
                .Colors = New Color() {FromArgb(80, 255, 255, 255), FromArgb(75, 35, 115, 230), FromArgb(100, 15, 215, 255), FromArgb(65, 45, 85, 200)}
                .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
            End With
            'down
            With cbButtonMouseDown
                .Colors = New Color() {FromArgb(15, 55, 140), FromArgb(5, 85, 170), FromArgb(0, 185, 225), FromArgb(30, 70, 170)}
                ' The pressed blend moves its middle stops to 0.3 and 0.5, so the light cyan peak
                ' sits at the center.
                .Positions = New Single() {0.0F, 0.3F, 0.5F, 1.0F}
            End With


            'init ok
            Return True
        Catch ex As Exception
            ' Blends assigned before the exception keep their new values.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Fills r on g with a fixed four-stop gray gradient at alpha 75, so the fill tints what is
    ''' already drawn rather than covering it.
    ''' </summary>
    Public Sub DrawBG(ByVal r As Rectangle, ByVal g As Graphics, ByVal BGColor As Color)

        Dim cb As New ColorBlend()

        With cb
            .Colors = New Color() { _
            FromArgb(75, 102, 110, 123), FromArgb(75, 121, 127, 144), _
            FromArgb(75, 152, 159, 167), FromArgb(75, 198, 203, 207) _
            }
            .Positions = New Single() {0.0F, 0.4F, 0.8F, 1.0F}
        End With
        ' At 90 degrees the gradient runs top to bottom and InterpolationColors supersedes both
        ' BGColor endpoints; in a rectangle 100 pixels high, the row 40 pixels below the top is
        ' 121,127,144.
        Using gb As New LinearGradientBrush(r, BGColor, BGColor, 90.0F)
            gb.InterpolationColors = cb
            g.FillRectangle(gb, r)
        End Using
    End Sub

End Module
