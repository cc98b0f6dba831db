' Shows the wording for a chosen detection rating and resets the input controls of two form
' panels. The rating handler rebuilds a label from the selected index of the rating list.
' ClearPanel41 and ClearPanel42 each make three passes over their panel's direct child controls:
' they blank text boxes, move combo boxes back to their first entry and set date pickers to today.
' ClearPanel41 also keeps the current severity value through the reset, and ClearPanel42 keeps
' nothing.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ADODB
Imports SolnoRio.Module1
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler reads cmbDratingVer4 directly and ignores sender. Because the first statement
    ''' assigns rather than appends, every call replaces whatever the label showed before, so the
    ''' heading and one description never stack up across selections.
    ''' </summary>
    Private Sub cmbDetection_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' The list starts with "Select", so the index is the rating: choosing rating 3 shows
        ' "Detection 3".
        lblRatingCause1.Text = "Detection " & cmbDratingVer4.SelectedIndex & vbNewLine

        ' Entries "1" to "10" sit at indexes 1 to 10. With "Select" (0) or no selection (-1) no
        ' case matches and only the heading line is shown.
        Select Case cmbDratingVer4.SelectedIndex
            Case 1
                lblRatingCause1.Text &= "The preventive measures in place are robust and effective to the extent that the failure mode, as originally designed or processed, cannot manifest physically. Additionally, the detection methods implemented have been demonstrated to consistently identify the failure mode or its root cause. High level of control and assurance in the design and manufacturing processes to prevent and identify potential issues."
            Case 2
                lblRatingCause1.Text &= "Implementation of a machine-based detection method designed to identify the cause and prevent the production of a failure mode or discrepant part. It emphasizes the effectiveness and reliability of this detection method, supported by the plant's experience, error-proofing verifications, and other evidence, indicating a robust control mechanism in place to ensure the quality and integrity of the manufacturing process"
            Case 3
                lblRatingCause1.Text &= "A machine-based automated detection method. This method is designed to identify a failure mode in real-time, halt further processing, and either label the product as discrepant or automatically redirect it to a reject unload area. The robust system in place ensures that the discrepant product is controlled, preventing its unintended release from the facility. This rating indicates a moderately effective detection and control mechanism."
            Case 4
                lblRatingCause1.Text &= "A machine-based automated detection method capable of identifying the failure mode downstream. It can halt further processing, label the product as discrepant, and automatically move it forward in the process until reaching the designated reject unload area. The discrepant product is controlled by a robust system, preventing its release from the facility. This rating indicates a highly effective detection and control mechanism"
            Case 5
                lblRatingCause1.Text &= "A machine-based detection method that can be semi-automated and includes notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause, which may involve checking product samples. This approach involves a combination of automated elements and human notifications or inspections for detecting and addressing potential failures."
            Case 6
                lblRatingCause1.Text &= "A detection method that involves human inspection, which can be visual, tactile, or audible. It also mentions the use of manual gauging, whether in terms of attributes or variables, to identify the failure mode or its root cause. This approach includes human observations and manual measurements, potentially incorporating product sample checks to detect and address potential failures."
            Case 7
                lblRatingCause1.Text &= "A machine-based detection method that can be either fully automated or semi-automated, with notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause. This approach relies on machinery, automation, and specialized equipment for detecting and addressing potential failures."
            Case 8
                lblRatingCause1.Text &= "A detection method involving human inspection, which may include visual, tactile, or audible examinations. It also mentions the use of manual gauging, either based on attributes or variables, to identify the failure mode or its root cause. This approach involves human observations and manual measurements to detect and address potential failures."
            Case 9
                lblRatingCause1.Text &= "Failure mode is challenging to identify through random or sporadic audits. This implies that the failure is not readily apparent or predictable during occasional or irregular inspection processes. It underscores the need for more systematic and targeted approaches to detect and address the specific failure mode effectively "
            Case 10
                lblRatingCause1.Text &= " the failure mode either will not or cannot be detected. This implies a significant challenge in identifying the failure during inspections, suggesting limitations in the current detection methods or a fundamental difficulty in recognizing the specific failure mode. This situation may require a reassessment of detection strategies or the development of new methods to address the issue."
        End Select


    End Sub
    ''' <summary>
    ''' Resets Panel41 in three passes over its direct children, one each for text boxes, combo
    ''' boxes and date pickers. Controls inside a nested container in the panel are not reached,
    ''' because Controls lists only direct children.
    ''' </summary>
    Public Sub ClearPanel41()
        ' The severity is read before the text boxes are blanked and written back afterwards, so
        ' the reset keeps it even when txtSev is one of the cleared boxes. Val stops at the first
        ' non-numeric character and gives 0 for empty text, so an empty severity box comes back as
        ' "0". The Double result is rounded into the Byte, so "9.6" is kept as 10.
        Dim sevValue As Byte = Val(txtSev.Text)
        For Each ctrl As Control In Panel41.Controls
            If (TypeOf ctrl Is TextBox) Then
                Dim txtbx As TextBox = CType(ctrl, TextBox)
                txtbx.Text = String.Empty
            End If
        Next
        ' The Byte is converted back to text, so the box ends up holding the number in its plain
        ' form, such as "7" for an original "7.0".
        txtSev.Text = sevValue

        ' Index 0 is the first list entry. For lists that begin with a "Select" item, this leaves
        ' no real value chosen.
        For Each ctrl As Control In Panel41.Controls
            If (TypeOf ctrl Is ComboBox) Then
                Dim cmb As ComboBox = CType(ctrl, ComboBox)
                cmb.SelectedIndex = 0
            End If
        Next
        For Each ctrl As Control In Panel41.Controls
            If (TypeOf ctrl Is DateTimePicker) Then
                Dim dtp As DateTimePicker = CType(ctrl, DateTimePicker)
                ' DateForm is a shared format string. It changes the display only when a picker's
                ' Format is Custom. Date.Today carries a midnight time, so any time of day
                ' previously held is dropped.
                dtp.CustomFormat = DateForm
                dtp.Value = Date.Today
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same three passes as ClearPanel41, but over Panel42. No value is read first, so every
    ''' direct-child text box, including any that hold a severity, ends up empty.
    ''' </summary>
    Public Sub ClearPanel42()
        For Each ctrl As Control In Panel42.Controls
            If (TypeOf ctrl Is TextBox) Then
                Dim txtbx As TextBox = CType(ctrl, TextBox)
                txtbx.Text = String.Empty
            End If
        Next
        For Each ctrl As Control In Panel42.Controls
            If (TypeOf ctrl Is ComboBox) Then
                Dim cmb As ComboBox = CType(ctrl, ComboBox)
                cmb.SelectedIndex = 0
            End If
        Next
        For Each ctrl As Control In Panel42.Controls
            If (TypeOf ctrl Is DateTimePicker) Then
                Dim dtp As DateTimePicker = CType(ctrl, DateTimePicker)
                dtp.CustomFormat = DateForm
                dtp.Value = Date.Today
            End If
        Next
    End Sub
End Class
