Imports System.Runtime.InteropServices

''' <summary>
''' Appbar操作クラス
''' </summary>
Public Class AppBarManager

#Region "API呼び出し宣言"


    ''' <summary>
    ''' pData is passed ByRef because the shell writes back into the structure, for example the
    ''' adjusted Bounds on QueryPos.
    ''' </summary>
    Private Declare Function SHAppBarMessage Lib "SHELL32.DLL" (ByVal dwMessage As Integer, ByRef pData As AppBarData) As Integer

    ' Returns a system metric.
    Private Declare Function GetSystemMetrics Lib "USER32.DLL" (ByVal nIndex As Integer) As Integer

    ' ウィンドウの位置とサイズを変更する
    Private Declare Function MoveWindow Lib "USER32.DLL" (ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Boolean

    ''' <summary>
    ''' The same string returns the same message id on every call. Zero means registration failed.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function RegisterWindowMessage(ByVal lpString As String) As UInt32
    End Function
#End Region

    ''' <summary>
    ''' APPBARDATA構造体
    ''' </summary>
    Private Structure AppBarData
        ''' <summary>
        ''' The fields follow the APPBARDATA layout in order and type. Reordering or retyping them
        ''' breaks the call.
        ''' </summary>
        Public Size As Int32
        Public WindowHandle As IntPtr
        Public CallbackMessage As UInt32
        Public Edge As Int32
        Public Bounds As AppBarModule.DockRect
        Public Param As IntPtr
        ''' <summary>
        ''' Only Edge is set here. The other fields stay zero.
        ''' </summary>
        Public Sub New(ByVal edge As AppBarModule.DockSide)
            Me.Edge = edge
        End Sub
    End Structure

    ''' <summary>
    ''' These are the shell's ABM_* message numbers and must keep these values.
    ''' </summary>
    Private Enum AppBarMessage As Integer
        [New] = 0
        Remove = 1
        QueryPos = 2
        SetPos = 3
        GetState = 4
        GetTaskBarPos = 5
        Activate = 6
        GetAutoHideBar = 7
        SetAutoHideBar = 8
        WindowPosChanged = 9
        SetState = 10
    End Enum

    'ABM_GETSTATE
    'ABS_ALWAYSONTOP     = 0x00000002
    'ABS_AUTOHIDE        = 0x00000001

    'ABM_SETSTATE
    'ABS_AUTOHIDE        = 0x00000001
    'ABS_ALWAYSONTOP     = 0x00000002

    'ABM_ACTIVATE
    'lParam           = TRUE if true; FALSE otherwise

    'ABM_GETAUTOHIDEBAR
    'lParam           = Edge (ABE_*)
    'ABM_SETAUTOHIDEBAR
    'lParam           = (TRUE if true; FALSE otherwise) << 32 | Edge (ABE_*)

    ''' <summary>
    ''' 相対座標 + monitor座標の矩形情報を返します
    ''' </summary>
    ''' <param name="X">ディスプレイ内の絶対座標Ｘ</param>
    ''' <param name="Y">ディスプレイ内の絶対座標Ｙ</param>
    ''' <returns>この座標を含む矩形情報(x,yは現在dock中の位置とdockされていない場合の位置の差分が加わります)</returns>
    Friend Function GetDockArea(ByVal X As Integer, ByVal Y As Integer) As AppBarModule.DockRect
        ' Returns the working area of the monitor that contains the point. While docked, the shell
        ' has already removed the bar from that area.
        Dim pt As Point = New Point(X, Y)
        Dim area As AppBarModule.DockRect
        ' Get the working area of the display where the point is located.
        ' (モニター)上の点が含まれる作業領域を取得する
        area.Left = Screen.GetWorkingArea(pt).Left
        area.Top = Screen.GetWorkingArea(pt).Top
        area.Right = Screen.GetWorkingArea(pt).Right
        area.Bottom = Screen.GetWorkingArea(pt).Bottom

        ' When the working-area edge touches the bar, the bar width is added back. For example, a
        ' left bar from 0 to 200 with working-area Left 200 gives Left 0.
        If GetDockSide() <> AppBarModule.DockSide.Floating Then

            ' Dock状態なので、Dock状態から脱する場合を考慮する
            If GetDockSide() = AppBarModule.DockSide.Left Then
                ' 左にdockしている場合に、モニター左端に位置しているなら
                If area.Left = barData.Bounds.Right Then
                    ' dock時と非dock時の差分だけdockを外れた領域を加える
                    area.Left = area.Left - (barData.Bounds.Right - barData.Bounds.Left)
                End If
            ElseIf GetDockSide() = AppBarModule.DockSide.Right Then
                ' 右にdockしている場合に、モニター右端に位置しているなら
                If area.Right = barData.Bounds.Left Then
                    ' dock時と非dock時の差分だけdockを外れた領域を加える
                    area.Right = area.Right + (barData.Bounds.Right - barData.Bounds.Left)
                End If
            End If
        End If

        Return area
    End Function

    ''' <summary>
    ''' 現在のappbarの座標情報を返します
    ''' </summary>
    ''' <returns>appbarの矩形</returns>
    Friend Function GetDockRect() As AppBarModule.DockRect
        ' DockRect is a structure, so callers get a copy. Changing it does not move the bar.
        Return barData.Bounds
    End Function

    ''' <summary>
    ''' Dock and Undock test Edge against Floating (997) to decide whether the bar is registered.
    ''' </summary>
    Private barData As AppBarData = New AppBarData(AppBarModule.DockSide.Floating)

    ''' <summary>
    ''' Zero until Dock runs. WndProc compares incoming messages with this id.
    ''' </summary>
    Friend CallbackMessage As UInt32

    ''' <summary>
    ''' 枠を移動(位置は狂います)
    ''' </summary>
    ''' <param name="width">新しい幅</param>
    Friend Sub ResizeDock(ByVal width As Integer)
        ' The docked edge stays put: a left bar at Left 0 with width 250 gets Right 250.
        Select Case barData.Edge
            Case AppBarModule.DockSide.Left
                barData.Bounds.Right = barData.Bounds.Left + width
            Case AppBarModule.DockSide.Right
                barData.Bounds.Left = barData.Bounds.Right - width
            Case Else
                ShowMessage("err:不明なエラー", MsgBoxStyle.Critical, My.Application.Info.Title, 0)
        End Select
        ' QueryPos must come before SetPos. The shell may adjust Bounds in QueryPos, and SetPos
        ' then uses the adjusted rectangle.
        SHAppBarMessage(AppBarMessage.QueryPos, barData)
        SHAppBarMessage(AppBarMessage.SetPos, barData)
        ' DoEvents runs pending messages before returning, so other event handlers can run inside
        ' this call.
        PumpMessages()
    End Sub

    ''' <summary>
    ''' 本来の動作で使ってはいけない
    ''' dock状態を取得する
    ''' </summary>
    ''' <returns>dock状態</returns>
    ''' <remarks>
    ''' ドッキングしていない状態と判定する方法が(モードの値が)997なので、
    ''' 997は変換
    ''' </remarks>
    Friend Function GetDockSide() As AppBarModule.DockSide
        ' This gives the same result as the cast.
        If barData.Edge = AppBarModule.DockSide.Floating Then
            Return AppBarModule.DockSide.Floating
        End If
        Return CType(barData.Edge, AppBarModule.DockSide)
    End Function

    Private Sub PumpMessages()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Appbarモードを再設定する
    ''' </summary>
    Friend Sub RealignDock()
        If barData.Edge = AppBarModule.DockSide.Floating Then
            Return
        End If

        Dim width As Integer
        ' The current width is kept while the height and monitor are taken again.
        width = barData.Bounds.Right - barData.Bounds.Left
        Dim area As AppBarModule.DockRect
        ' The bar's center picks the monitor. Dividing by 2 gives a Double, and CInt rounds halves
        ' to even.
        Dim x As Integer = CInt((barData.Bounds.Left + barData.Bounds.Right) / 2)
        Dim y As Integer = CInt((barData.Bounds.Top + barData.Bounds.Bottom) / 2)
        area = Me.GetDockArea(x, y)

        ' The bar always spans the full working-area height.
        barData.Bounds.Top = area.Top
        barData.Bounds.Bottom = area.Bottom
        Select Case barData.Edge
            Case AppBarModule.DockSide.Left
                barData.Bounds.Left = area.Left
                barData.Bounds.Right = barData.Bounds.Left + width
            Case AppBarModule.DockSide.Right
                barData.Bounds.Right = area.Right
                barData.Bounds.Left = area.Right - width
            Case Else
                ShowMessage("err:不明なエラー", MsgBoxStyle.Critical, My.Application.Info.Title, 0)
        End Select
        SHAppBarMessage(AppBarMessage.QueryPos, barData)
        SHAppBarMessage(AppBarMessage.SetPos, barData)
        PumpMessages()
    End Sub

    ''' <summary>
    ''' dock状態を変更します(追加・削除)
    ''' </summary>
    ''' <param name="side">新APPBARState</param>
    ''' <param name="rect">表示位置</param>
    ''' <remarks>
    ''' Appbar登録変更
    ''' 1. ABM_NEW/ABM_REMOVE メッセージで、AppBar の追加と削除を行う
    ''' (Remove後、ウインドウの表示位置をNewが来る前に動かさないと復帰しない)
    ''' 2. ABM_SETPOS メッセージを使用する前に、ABM_QUERYPOS を送信する
    ''' 3. コールバックメッセージを受信する為の登録
    '''   APPBARDATA.uCallbackMessage メンバが非ゼロであるか確認する
    ''' 4. システムに新規の位置を通知
    ''' </remarks>
    Friend Sub Dock(ByVal side As AppBarModule.DockSide, ByVal rect As AppBarModule.DockRect)
        ' Any existing registration is removed first, so the window is never registered twice.
        If barData.Edge <> AppBarModule.DockSide.Floating Then
            '作成済みならいったん削除
            Undock()
        End If

        ' Shell notifications go to the AppBarWindow handle, not to the main window.
        barData.WindowHandle = My.Forms.AppBarForm.Handle
        CallbackMessage = RegisterWindowMessage("nanndemoiikaramojiretsuwoIDnisuru")
        barData.CallbackMessage = CallbackMessage

        '念のため構造体サイズ初期化
        barData.Size = Marshal.SizeOf(barData)

        ' ABM_NEW needs Size and CallbackMessage set beforehand. Its return value is not
        ' checked.
        SHAppBarMessage(AppBarMessage.[New], barData)

        '初期位置初期化
        barData.Edge = side
        ' The shell may change this requested rectangle in QueryPos.
        barData.Bounds.Top = rect.Top
        barData.Bounds.Bottom = rect.Bottom
        barData.Bounds.Left = rect.Left
        barData.Bounds.Right = rect.Right

        SHAppBarMessage(AppBarMessage.QueryPos, barData)
        SHAppBarMessage(AppBarMessage.SetPos, barData)

        PumpMessages()
    End Sub

    ''' <summary>
    ''' Appbarを削除します
    ''' </summary>
    Friend Sub Undock()
        ' ABM_REMOVE is sent only while registered. Edge then becomes Floating, so WndProc ignores
        ' later notifications.
        If barData.Edge = AppBarModule.DockSide.Floating Then
            Return
        End If
        SHAppBarMessage(AppBarMessage.Remove, barData)
        barData.Edge = AppBarModule.DockSide.Floating
        PumpMessages()
    End Sub

End Class
