' Keeps a form from being dragged outside the primary screen's working area by subclassing its
' window. The handle is attached when the form's handle is created and released when it is
' destroyed. In between, each WM_MOVING rectangle is checked per axis and reset to the form's
' current bounds on any axis where it would leave the working area.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Security.Permissions


Public Class FormBoundsRestricter
    Inherits NativeWindow
    Private Const WM_MOVING As Integer = &H216
    Private Const [TRUE] As Integer = 1

    ''' <summary>
    ''' WithEvents lets the Handles clauses below hook the form's handle events, so a form whose
    ''' handle already exists is only subclassed once its handle is recreated.
    ''' </summary>
    Private WithEvents target As Form
    ' define constructor that takes the target Form
    ' whose movement we need to restrict
    Public Sub New(ByVal target As Form)
        Try
            Me.target = target
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    Private Sub target_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles target.HandleCreated
        Try
            MyBase.AssignHandle(target.Handle)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    Private Sub target_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles target.HandleDestroyed
        Try
            MyBase.ReleaseHandle()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            If m.Msg = WM_MOVING Then
                Dim original As Rectangle = target.Bounds
                ' LParam points at the proposed window rectangle in screen coordinates, and
                ' writing it back below changes where the window actually moves.
                Dim rc As RECT = DirectCast(Marshal.PtrToStructure(m.LParam, GetType(RECT)), RECT)
                Dim screenArea As Rectangle = Screen.PrimaryScreen.WorkingArea

                ' For example, with a working area 0 to 1920 wide, a drag to Left = -10 keeps the
                ' old Left and Right, so horizontal movement stops while vertical movement still
                ' follows.
                If rc.Left < screenArea.Left OrElse rc.Right > screenArea.Right Then
                    rc.Left = original.Left
                    rc.Right = original.Right
                End If
                If rc.Top < screenArea.Top OrElse rc.Bottom > screenArea.Bottom Then
                    rc.Top = original.Top
                    rc.Bottom = original.Bottom
                End If

                Marshal.StructureToPtr(rc, m.LParam, False)
                m.Result = CType([TRUE], IntPtr)
            End If
            MyBase.WndProc(m)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left As Integer, Top As Integer, Right As Integer, Bottom As Integer
        Public Overrides Function ToString() As String
            Try
                Return String.Format("{{Left={0},Top={1},Right={2},Bottom={3}}}", Left, Top, Right, Bottom)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try

        End Function
    End Structure
End Class
