' Lays out attachment items in rows that fill the available width. MeasureOverride copies measured
' sizes onto attachments flagged isOld, computes a target size per child and measures each child
' at it. ArrangeOverride then places children left to right at those desired sizes and wraps by
' its own width test. A lone attachment is sized alone rather than in a row.
Imports System.Windows
Imports System.Windows.Controls
Imports FirstFloor.ModernUI
Imports MicroVK.ApiTypes

Public Class AttachmentsWrapPanel
    Inherits Panel
    Protected Overrides Function MeasureOverride(constraint As Size) As Size
        If ModernUIHelper.IsInDesignMode Then
            Return New Size(400, 400)
        End If

        ' A zero width is replaced with 400 so rows have a width to fill.
        If constraint.Width = 0 Then constraint.Width = 400

        Dim rowWidth As Double = 0
        Dim start As Integer = 0
        Dim height As Double = 0

        ' VB array bounds are inclusive, so this holds Count + 1 entries; entries never written
        ' stay 0 by 0.
        Dim sizes(Me.InternalChildren.Count) As Size
        ' Later loops use one index for both this list and InternalChildren, which line up only
        ' when every child is a ContentPresenter.
        Dim attcahments = (From presenter In Me.InternalChildren.OfType(Of ContentPresenter)() Select TryCast(presenter.Content, attachment)).ToList()
        Dim flagIsNewLine As Boolean = False
        Dim flagIsNewLineAfterNewLine As Boolean = False

        For index = 0 To attcahments.Count - 1
            Dim attachment = attcahments(index)
            ' The measured size is written back onto the attachment, and the row sizing below
            ' reads Width and Height from there.
            If attachment.isOld Then
                Dim element = Me.InternalChildren(index)
                element.Measure(constraint)

                attachment.Width = element.DesiredSize.Width
                attachment.Height = element.DesiredSize.Height
            End If
        Next

        If attcahments.Count > 1 Then
            For i = 0 To attcahments.Count - 1
                Dim _size = New Size(attcahments(i).Width, attcahments(i).Height).LimitHeight(130, True)

                If rowWidth = 0 Then start = i
                sizes(i) = _size
                ' An overflowing item joins the current row and closes it. Example: width 400 and
                ' items of 200 and 150 give rowWidth 350. A third item of 120 makes 470, so all
                ' three are resized to one height and the third is stretched to 400 minus the
                ' other two widths.
                If rowWidth + _size.Width > constraint.Width Then
                    flagIsNewLine = True

                    Dim maxSize As Size
                    If rowWidth = 0 Then
                        maxSize = New Size(_size.Width, 130).LimitWidth(constraint.Width, True)
                    Else
                        maxSize = New Size(rowWidth + _size.Width, 130).LimitWidth(constraint.Width, True)
                    End If

                    Dim resizedRowWidth As Double = 0
                    For j = start To i
                        ' The row's first item was counted in the total height before this resize.
                        If j = start AndAlso j < i Then height -= sizes(j).Height
                        sizes(j) = New Size(attcahments(j).Width, attcahments(j).Height).LimitHeight(maxSize.Height, True)
                        If j = start AndAlso j < i Then height += sizes(j).Height
                        resizedRowWidth += sizes(j).Width
                        If j = i Then
                            If resizedRowWidth = constraint.Width Then

                            Else
                                ' The last item takes the leftover width so the row ends exactly
                                ' at the constraint width.
                                sizes(j).Width = constraint.Width - (resizedRowWidth - sizes(j).Width)
                            End If
                        End If
                        ' Resetting rowWidth makes the next item open a new row.
                        rowWidth = 0
                    Next
                Else
                    rowWidth += _size.Width
                End If

                If i = 0 Then
                    height = sizes(0).Height
                End If

                ' Height grows by the first item of each row after the first, counted one
                ' iteration after the previous row closed.
                If flagIsNewLineAfterNewLine Then
                    height += sizes(i).Height
                    flagIsNewLineAfterNewLine = False
                End If
                If flagIsNewLine Then
                    If i = attcahments.Count - 1 Then
                    Else
                        flagIsNewLineAfterNewLine = True
                        flagIsNewLine = False
                    End If

                End If

            Next
        ElseIf attcahments.Count = 1 Then
            Dim attachment = attcahments.FirstOrDefault()
            If attachment IsNot Nothing Then
                ' A lone attachment is bounded by the width and 300 rather than the 130 row
                ' height.
                sizes(0) = New Size(attachment.Width, attachment.Height).Limit(constraint.Width, 300, False)
            End If
        End If

        For i As Integer = 0 To Me.InternalChildren.Count - 1
            Dim element As UIElement = Me.InternalChildren(i)
            Dim s = sizes(i)
            ' A NaN size is reported with the size as JSON, and the child is measured at 1 by 1
            ' instead.
            If Double.IsNaN(s.Width) OrElse Double.IsNaN(s.Height) Then
                MetricaManager.ReportError("MeasureOverride", New Exception(s.ToJson()))
                s = New Size(1, 1)
            End If
            element.Measure(s)
        Next

        If attcahments.Count > 1 OrElse attcahments.Count = 0 Then
            Return New Size(constraint.Width, height)
        Else
            Return sizes(0)
        End If

    End Function

    Protected Overrides Function ArrangeOverride(finalSize As Size) As Size
        Dim cx As Double = 0
        Dim cy As Double = 0
        Dim arrangedHeight As Double = 0
        For i As Integer = 0 To Me.InternalChildren.Count - 1
            Dim element As UIElement = Me.InternalChildren(i)
            ' The 5 unit allowance keeps rows whose stretched widths sum slightly past the width
            ' on one line. On a wrap, cy grows by the previous child's height, which belongs to
            ' the last item of the row just ended.
            If cx + element.DesiredSize.Width > finalSize.Width + 5 Then
                If Me.InternalChildren.Count > 0 AndAlso i > 0 Then
                    cy += Me.InternalChildren(i - 1).DesiredSize.Height
                Else
                    cy += element.DesiredSize.Height
                End If
                cx = 0
            End If
            element.Arrange(New Rect(cx, cy, element.DesiredSize.Width, element.DesiredSize.Height))
            cx += element.DesiredSize.Width
            arrangedHeight = cy + element.DesiredSize.Height
        Next

        ' The rows fill the arranged width; height reaches the bottom of the last child.
        Return New Size(finalSize.Width, arrangedHeight)
    End Function

End Class
