''' <summary>
''' Panel that skips background painting and passes each paint pass to an overridable OnDraw,
''' keeping the paint event's Graphics in m_Graphics for the drawing code.
''' </summary>
Public Class DrawingPanel
  Inherits Panel
  Protected m_Graphics As Graphics
  Public Sub New()
    MyBase.New()

  End Sub

  Protected Overloads Overrides ReadOnly Property CreateParams() As CreateParams
    Get

      Dim cp As CreateParams = MyBase.CreateParams
      cp.ExStyle = cp.ExStyle Or 32
      Return cp

    End Get
  End Property

  ''' <summary>
  ''' Left empty so nothing is erased before OnDraw draws.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

  End Sub
  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    ' Replaced on every paint, so it only belongs to the current OnPaint call.
    m_Graphics = e.Graphics
    OnDraw()
  End Sub
  Protected Overridable Sub OnDraw()


  End Sub


End Class
