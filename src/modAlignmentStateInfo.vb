''' <summary>
''' Fills two caller-supplied string arrays, indexed by the same alignment state code, with a short
''' label and a longer operator explanation. Neither routine sizes its array, so the caller must
''' pass arrays already dimensioned to an upper bound of at least 17, or the first out-of-range
''' assignment throws. Code 0 means in progress, 1 means success, and 2 through 17 are failures,
''' with elevation causes before azimuth causes. Both tables keep the same index order, so one state
''' code selects a matching label and explanation.
''' </summary>
Module modAlignmentStateInfo
    ''' <summary>
    ''' Writes the short labels, one per state code; for example, a code of 5 yields "Failed:
    ''' Elevation High".
    ''' </summary>
    Public Sub LoadAlignmentStates(ByRef AlignmentStates() As String)
        AlignmentStates(0) = "Alignment in Progress"
        AlignmentStates(1) = "Passed: Alignment Successful"
        ' Code 2 is the catch-all failure with no specific cause.
        AlignmentStates(2) = "Failed: Unknown Error"
        AlignmentStates(3) = "Failed: Time Out"
        AlignmentStates(4) = "Failed: Elevation Low"
        AlignmentStates(5) = "Failed: Elevation High"
        AlignmentStates(6) = "Failed: Elevation Overdrive"
        AlignmentStates(7) = "Failed: Elevation Maximum Power Low"
        AlignmentStates(8) = "Failed: Elevation Narrow Bandwidth"
        AlignmentStates(9) = "Failed: Elevation Wide Bandwidth"
        AlignmentStates(10) = "Failed: Elevation Moving Interference"
        AlignmentStates(11) = "Failed: Elevation Static Interference"
        AlignmentStates(12) = "Failed: Azimuth Left"
        AlignmentStates(13) = "Failed: Azimuth Right"
        AlignmentStates(14) = "Failed: Azimuth Overdrive"
        AlignmentStates(15) = "Failed: Azimuth Maximum Power Low"
        AlignmentStates(16) = "Failed: Azimuth Moving Interference"
        AlignmentStates(17) = "Failed: Azimuth Static Interference"
    End Sub

    ''' <summary>
    ''' Writes the longer explanations in the same index order as LoadAlignmentStates, so code 4
    ''' pairs "Failed: Elevation Low" with the text about the radar pointing too low towards the
    ''' ground.
    ''' </summary>
    Public Sub LoadAlignStateExplan(ByRef AlignStateExplan() As String)
        AlignStateExplan(0) = "Alignment in Progress"
        AlignStateExplan(1) = "Alignment Completed Successfully"
        ' Because the unknown-error state names no cause, its explanation offers only generic
        ' repositioning advice.
        AlignStateExplan(2) = "Radar is not aligned.  Ensure that radar is correctly positioned and complete alignment again."
        AlignStateExplan(3) = "Ensure that radar is correctly positioned and complete alignment again."
        AlignStateExplan(4) = "Alignment failed in elevation search:  radar points too low towards the ground. Ensure that radar is correctly positioned and complete alignment again."
        AlignStateExplan(5) = "Alignment failed in elevation search:  radar points too high towards the sky. Ensure that radar is correctly positioned and complete alignment again."
        AlignStateExplan(6) = "Alignment failed due to radar overdrive during elevation alignment."
        AlignStateExplan(7) = "Alignment failed due to low power of maximum peak during elevation alignment."
        AlignStateExplan(8) = "Alignment in elevation failed due to narrow 6dB beamwidth of antenna diagram."
        AlignStateExplan(9) = "Alignment in elevation failed due to wide 6dB beamwidth of antenna diagram."
        AlignStateExplan(10) = "Moving interference between radar and target during elevation alignment detected."
        ' Codes 11 and 17, the static interference failures, share this identical explanation for
        ' elevation and azimuth.
        AlignStateExplan(11) = "Main lobe of the antenna diagram results from an antenna outside [antmax-1 antmax+1] or antenna diagram includes multiple targets that are closer in power to each other."
        AlignStateExplan(12) = "Alignment failed in azimuth search:  radar points too far to the right; target lies to the left of the azimuth compensation region. Ensure that radar is correctly positioned and complete alignment again."
        AlignStateExplan(13) = "Alignment failed in azimuth search:  radar points too far to the left; target lies to the right of the azimuth compensation region. Ensure that radar is correctly positioned and complete alignment again."
        AlignStateExplan(14) = "Alignment failed due to radar overdrive during azimuth alignment."
        AlignStateExplan(15) = "Alignment failed due to low power of maximum peak during azimuth alignment."
        AlignStateExplan(16) = "Moving interference between radar and target during azimuth alignment detected."
        AlignStateExplan(17) = "Main lobe of the antenna diagram results from an antenna outside [antmax-1 antmax+1] or antenna diagram includes multiple targets that are closer in power to each other."
    End Sub
End Module
