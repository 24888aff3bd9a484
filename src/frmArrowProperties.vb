' Edits the look of one arrow annotation and previews it live. Setting ArrowProperties copies the
' item's values into private fields and the controls. Each control event updates its field and
' invalidates the preview box, whose Paint handler redraws the arrow from those fields. Reading
' ArrowProperties writes the fields back into the same item, and the three buttons record which
' choice closed the form.
Option Strict On
Option Explicit On

''' <summary>
''' Dialog for editing one arrow annotation. Its buttons close the dialog, which a ShowDialog form survives, so the
''' caller can still read PressedOK, PressedDelete and ArrowProperties after ShowDialog returns.
''' </summary>
Public Class frmArrowProperties

    Private m_ArrowColor As System.Drawing.Color
    Private m_ArrowWidth As Double = 2.5#
    Private m_ArrowHeight As Double = 0.5#
    Private m_ArrowFill As Boolean = False
    Private m_ArrowThick As Double = 0.05#

    Private m_ArrowClass As clsArrowItem

    Private m_PressedOK As Boolean
    Private m_PressedDelete As Boolean

    Public ReadOnly Property PressedDelete() As Boolean
        Get
            Return m_PressedDelete
        End Get
    End Property


    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_PressedOK
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing if no item was ever assigned.
    ''' </summary>
    Public Property ArrowProperties() As clsArrowItem
        Get
            ' Writes the edits into the object that was passed in rather than into a copy. Color
            ' comes from the button's back color, which always tracks m_ArrowColor.
            If (Not m_ArrowClass Is Nothing) Then
                With m_ArrowClass
                    .ArrowWidth = m_ArrowWidth
                    .ArrowHeight = m_ArrowHeight
                    .ArrowFill = m_ArrowFill
                    .ArrowThickness = m_ArrowThick
                    .ArrowColor = btnColor.BackColor
                End With
            End If
            Return m_ArrowClass

        End Get
        Set(ByVal value As clsArrowItem)

            ' A Nothing value throws here, because the With block reads its members.
            m_ArrowClass = value
            With m_ArrowClass

                m_ArrowWidth = .ArrowWidth
                m_ArrowHeight = .ArrowHeight
                m_ArrowFill = .ArrowFill
                m_ArrowThick = .ArrowThickness
                m_ArrowColor = .ArrowColor

                btnColor.BackColor = m_ArrowColor
                ' Setting Value raises ValueChanged and setting Checked raises CheckedChanged, so
                ' those handlers run and repaint. A programmatic Value change does not raise
                ' Scroll, so m_ArrowHeight keeps the item's exact height until the user moves the
                ' bar.
                LineThickness.Value = Convert.ToDecimal(m_ArrowThick)
                ' The bar stores height in 1/25 steps. For example, 0.5 * 25 = 12.5, which CInt
                ' rounds to even, giving 12.
                HScrollBar1.Value = CInt(m_ArrowHeight * 25#)


                ChkFill.Checked = m_ArrowFill
                picArrowBuff.Invalidate()
            End With
        End Set
    End Property

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click

        dlgSelectArrowColor.Color = m_ArrowColor
        ' The field and the button change only when the color dialog returns OK.
        If dlgSelectArrowColor.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            m_ArrowColor = dlgSelectArrowColor.Color
            btnColor.BackColor = m_ArrowColor
            picArrowBuff.Invalidate()
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the whole preview from the current fields on each paint, so any handler only needs
    ''' to invalidate picArrowBuff.
    ''' </summary>
    Private Sub UpdateArrow(ByVal gr As System.Drawing.Graphics)

        Dim arrProps As System.Drawing.Drawing2D.AdjustableArrowCap
        ' With PageUnit set to Inch below, the pen width is in inches. For example, a thickness of
        ' 0.05 gives 0.0005.
        Dim pn As System.Drawing.Pen = New System.Drawing.Pen(m_ArrowColor, CSng(m_ArrowThick) / 100.0F)

        arrProps = New System.Drawing.Drawing2D.AdjustableArrowCap(CSng(m_ArrowWidth), _
                                   CSng(m_ArrowHeight), m_ArrowFill)

        gr.Clear(Drawing.Color.White)

        gr.PageUnit = Drawing.GraphicsUnit.Inch
        With arrProps
            .WidthScale = 1.0F
            .BaseCap = System.Drawing.Drawing2D.LineCap.Square
            .BaseInset = 0.0F
        End With


        pn.CustomEndCap = arrProps

        ' Draws from right to left at the same height, so the end cap puts the arrowhead at the
        ' left end.
        gr.DrawLine(pn, 2.0833333F, 0.3125F, 0.3125F, 0.3125F)

        ' The pen and the cap are created on each paint, so both are disposed here.
        pn.Dispose()

        arrProps.Dispose()
        ' Runs during every paint. It gives the scroll bar focus only while no control is active.
        If Me.ActiveControl Is Nothing Then HScrollBar1.Focus()

    End Sub


    Private Sub picArrowBuff_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picArrowBuff.Paint
        UpdateArrow(e.Graphics)
    End Sub

    Private Sub LineThickness_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LineThickness.ValueChanged
        m_ArrowThick = Convert.ToDouble(LineThickness.Value)
        picArrowBuff.Invalidate()
    End Sub

    Private Sub ChkFill_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkFill.CheckedChanged
        m_ArrowFill = ChkFill.Checked
        picArrowBuff.Invalidate()
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Reverses the factor of 25 used in the setter. For example, 12 / 25 = 0.48.
        m_ArrowHeight = CDbl(((HScrollBar1.Value) / 25#))
        picArrowBuff.Invalidate()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Each button sets both flags before closing, so the caller sees exactly one outcome.
        ' Cancel leaves both False.
        m_PressedOK = True
        m_PressedDelete = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedOK = False
        m_PressedDelete = False
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        m_PressedOK = False
        m_PressedDelete = True
        Me.Close()

    End Sub
End Class
