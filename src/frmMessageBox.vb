' Clips the form so that only the pixels of its message, in bold glyphs, stay visible and
' clickable. The window is filled with BoxBackColor and stretched to the primary screen's working
' area. On load, on every resize and on every Message assignment, SetInitialFormShape builds a
' text outline. That outline then replaces Region, the old region and the path are disposed, and
' the form repaints.
Namespace CaptureScreen
Public Class frmMessageBox

#Region "参数"
  Private Arc As Int32 = 15    '圆角半径
  Private _BoxBackColor As Color = Color.DodgerBlue '窗口背景颜色

  Public WriteOnly Property TextSize() As Byte
    Set(ByVal Val As Byte)
      ' Does not reshape the window; the new size applies at the next Load, resize or Message
      ' assignment.
      _TextSize = Val
    End Set

  End Property
  Private _Message As String = "提示窗口"   '提示消息
  Private _TextSize As Byte = 15     '文字大小
  Public WriteOnly Property BoxBackColor() As Color
    Set(ByVal Value As Color)
      ' Read only in Load, so it must be set before the form is first shown.
      _BoxBackColor = Value
    End Set
  End Property

  ''' <summary>
  ''' 提示内容
  ''' </summary>
  Public Property Message() As String
    Get
      Return _Message
    End Get
    Set(ByVal value As String)
      ' Stored before rebuilding because SetInitialFormShape reads _Message.
      _Message = value

      Dim gp As Drawing2D.GraphicsPath
      gp = SetInitialFormShape()
      If gp IsNot Nothing Then
        ' The previous region is kept so it can be disposed after the new one is assigned.
        Dim OldRegion As Region = Me.Region
        Me.Region = New Region(gp)
        gp.Dispose()
        If OldRegion IsNot Nothing Then OldRegion.Dispose()
        Me.Invalidate()
      End If
    End Set
  End Property
#End Region

#Region "窗口加载到底层桌面 + 设置异型窗口+改变异形窗口大小"
  ''' <summary>
  ''' 窗口加载到底层桌面+设置异形图
  ''' </summary>
  Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    Me.BackColor = _BoxBackColor

    ' Resizing here raises SizeChanged, so the region is rebuilt once more during Load.
    Me.Width = Screen.PrimaryScreen.WorkingArea.Width
    Me.Height = Screen.PrimaryScreen.WorkingArea.Height
    Dim gp As Drawing2D.GraphicsPath
    gp = SetInitialFormShape()
    If gp IsNot Nothing Then
      Dim OldRegion As Region = Me.Region
      Me.Region = New Region(gp)
      gp.Dispose()
      If OldRegion IsNot Nothing Then OldRegion.Dispose()
      Me.Invalidate()
    End If
  End Sub


  ''' <summary>
  ''' 设置初始异型窗体 异形窗体的设置方法在窗体加载和初始化时只需要执行一次
  ''' </summary>
  Public Overridable Function SetInitialFormShape() As Drawing2D.GraphicsPath
    Try
      '生成或设置异形窗体的路径，注意：仅有路径，并没有被使用
      Dim FormShape As New Drawing2D.GraphicsPath

      ' Style 1 is bold, and the text starts at the form's top-left, so only glyph pixels stay
      ' visible and clickable. A Font falls back to the default family where 宋体 is not installed.
      Using TextFont As New Font("宋体", _TextSize)
        With FormShape
          '可以加文字
          '文字的区域（此处的文字将被做成异型窗体）
          '第四个参数为文字的大小
          .AddString(_Message, TextFont.FontFamily, 1, _TextSize, _
          New Point(0, 0), StringFormat.GenericDefault)

        End With
      End Using

      Return FormShape

    Catch ex As Exception
      ' Callers treat Nothing as "keep the current Region".
      Return Nothing
    End Try
  End Function

#End Region

#Region "----异型窗体改变大小---"
  Private Sub frmMessageBox_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
    '当设置为异型窗体时，务必要做以下的两步动作
    '第一步，把路径加入到Region中
    '第二步，重新刷新窗体，Invalidate
    Dim gp As Drawing2D.GraphicsPath = SetInitialFormShape()
    If gp IsNot Nothing Then
      Dim OldRegion As Region = Me.Region
      Me.Region = New Region(gp)
      gp.Dispose()
      If OldRegion IsNot Nothing Then OldRegion.Dispose()
      Me.Invalidate()
    End If
  End Sub
#End Region
End Class
End Namespace
