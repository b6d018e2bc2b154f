' Brings up the memory frame showing one of seven stored displays, chosen from the Memory menu.
' Each of the seven menu handlers records its slot number (1 to 7) in intMemorySelected and then
' branches on intMemorisedDisplayType. For the params, chart and graph types it hides all seven
' list boxes, draws the stored bitmap for that slot into the shared memory bitmap and shows it in
' picMemory. For the results type it shows only the matching list box and raises it. Every handler
' ends by showing fraMemory and bringing it to the front, so the frame appears whichever branch
' ran.
#Region " Imports "
Imports System
Imports Microsoft.Win32
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports System.ComponentModel
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

#Region "Memory Menu Items"


    ''' <summary>
    ''' Shows memory slot 1, which reads element 0 of the stored bitmap arrays. Slot n always maps
    ''' to array index n - 1, so the arrays must hold at least seven elements for all seven handlers
    ''' to work.
    ''' </summary>
    Private Sub mnuMemory1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory1.Click
        ' Set before any drawing, so intMemorySelected already holds 1 even if a later step in
        ' this handler throws.
        intMemorySelected = 1
        ' There is no Case Else. If intMemorisedDisplayType matches none of the four tabs, the
        ' lists and picMemory keep their current state and only the frame is shown below.
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    ' All seven lists are hidden in this branch so that none of them stays over
                    ' picMemory.
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Copies the slot 1 params image to the top-left of the shared bitmap at its
                    ' own size. Only the area that image covers is replaced; anything outside it
                    ' keeps what the shared bitmap held before.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(0), 0, 0)
                    ' picMemory is given the shared bitmap, not the stored array element, so every
                    ' slot and display type is shown through this one image object.
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            ' Results are shown as list boxes rather than as a bitmap, and this branch leaves
            ' picMemory's image as it was.
            Case enumTab.enumTab_Results
                With Me
                    ' Exactly one list is visible: the list whose number matches the slot, here
                    ' lstMemory1.
                    .lstMemory1.Visible = True
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Raising the list in the z-order puts it in front of sibling controls, such
                    ' as picMemory if they share a parent.
                    .lstMemory1.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Same pattern as the params branch but reads the chart array; slot 1 reads
                    ' element 0.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(0), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' The graph array is indexed the same way, so slot 1 shows
                    ' objDisplayBitmap_GraphMemoryObject(0).
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(0), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' Runs after every branch, including when no Case matched, so the frame always becomes
        ' visible.
        fraMemory.Visible = True
        ' Raises the frame above other controls on the form so the memory view is not hidden
        ' behind them.
        fraMemory.BringToFront()
    End Sub
    ''' <summary>
    ''' Slot 2 follows the same steps as slot 1 with index 1. For example, with the graph type it
    ''' draws objDisplayBitmap_GraphMemoryObject(1).
    ''' </summary>
    Private Sub mnuMemory2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory2.Click
        ' Recorded first, so it still reads 2 if drawing later in this handler fails.
        intMemorySelected = 2
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Index 1 is element two of the zero-based params array, matching menu item 2.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(1), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Results
                With Me
                    .lstMemory1.Visible = False
                    ' Only lstMemory2 is shown; the other six lists are hidden so that a list left
                    ' visible by an earlier slot goes away.
                    .lstMemory2.Visible = True
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Raising lstMemory2 in the z-order keeps it in front within its container.
                    .lstMemory2.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Chart image for slot 2, drawn over the shared bitmap from the origin.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(1), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Graph image for slot 2, which is element 1.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(1), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' The frame is shown whatever intMemorisedDisplayType held.
        fraMemory.Visible = True
        fraMemory.BringToFront()
    End Sub
    ''' <summary>
    ''' Slot 3 reads index 2 of each bitmap array and shows lstMemory3 for results.
    ''' </summary>
    Private Sub mnuMemory3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory3.Click
        ' Stores 3 before the display changes.
        intMemorySelected = 3
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Index 2 gives the third stored params image.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(2), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Results
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    ' Only the third list is made visible.
                    .lstMemory3.Visible = True
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Raised so it is not covered by picMemory or by another list.
                    .lstMemory3.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Chart image for slot 3, element 2.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(2), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Graph image for slot 3, element 2.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(2), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' Shows and raises the frame once the inner content is set.
        fraMemory.Visible = True
        fraMemory.BringToFront()
    End Sub
    ''' <summary>
    ''' Slot 4 maps to index 3 and to lstMemory4.
    ''' </summary>
    Private Sub mnuMemory4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory4.Click
        ' Stores 4 before the display changes.
        intMemorySelected = 4
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Index 3, the fourth params image, is drawn at the top-left of the shared
                    ' bitmap.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(3), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Results
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    ' Only lstMemory4 is visible in the results view.
                    .lstMemory4.Visible = True
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Brings lstMemory4 to the front of its container.
                    .lstMemory4.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Chart image for slot 4, element 3.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(3), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Graph image for slot 4, element 3.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(3), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' Runs after every branch, so the frame appears even with an unmatched display type.
        fraMemory.Visible = True
        fraMemory.BringToFront()
    End Sub
    ''' <summary>
    ''' Slot 5 maps to index 4 and to lstMemory5.
    ''' </summary>
    Private Sub mnuMemory5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory5.Click
        ' Stores 5 before the display changes.
        intMemorySelected = 5
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Fifth params image, at index 4.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(4), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Results
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    ' Only the fifth list is shown.
                    .lstMemory5.Visible = True
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Raised in front of its siblings.
                    .lstMemory5.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Chart image for slot 5, element 4.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(4), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Graph image for slot 5, element 4.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(4), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' Shows the frame after the content has been chosen.
        fraMemory.Visible = True
        fraMemory.BringToFront()
    End Sub
    ''' <summary>
    ''' Slot 6 maps to index 5 and to lstMemory6.
    ''' </summary>
    Private Sub mnuMemory6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory6.Click
        ' Stores 6 before the display changes.
        intMemorySelected = 6
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Sixth params image, at index 5.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(5), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Results
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    ' Only lstMemory6 is visible.
                    .lstMemory6.Visible = True
                    .lstMemory7.Visible = False

                    ' Brings lstMemory6 to the front of its container.
                    .lstMemory6.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Chart image for slot 6, element 5.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(5), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Graph image for slot 6, element 5.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(5), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' Shows and raises the frame.
        fraMemory.Visible = True
        fraMemory.BringToFront()
    End Sub
    ''' <summary>
    ''' Slot 7 is the last slot and reads index 6, the highest index any of these handlers uses, so
    ''' each stored bitmap array needs at least seven elements.
    ''' </summary>
    Private Sub mnuMemory7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemory7.Click
        ' Stores 7 before the display changes.
        intMemorySelected = 7
        Select Case intMemorisedDisplayType
            Case enumTab.enumTab_Params
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Seventh params image, at index 6.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(6), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Results
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    ' Only lstMemory7 is shown; lists 1 to 6 are hidden.
                    .lstMemory7.Visible = True

                    ' Raised so it is drawn in front of its siblings.
                    .lstMemory7.BringToFront()
                End With
            Case enumTab.enumTab_Chart
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Chart image for slot 7, element 6.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(6), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
            Case enumTab.enumTab_Graph
                With Me
                    .lstMemory1.Visible = False
                    .lstMemory2.Visible = False
                    .lstMemory3.Visible = False
                    .lstMemory4.Visible = False
                    .lstMemory5.Visible = False
                    .lstMemory6.Visible = False
                    .lstMemory7.Visible = False

                    ' Graph image for slot 7, element 6.
                    objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(6), 0, 0)
                    .picMemory.Image = objDisplayBitmap_MEMORYObject
                End With
        End Select
        ' The frame is shown after every branch here, as in the other six handlers.
        fraMemory.Visible = True
        ' Raised last so that the frame, with its chosen content, is in front of other controls.
        fraMemory.BringToFront()
    End Sub

#End Region
End Class
