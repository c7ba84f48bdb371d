' Saves the channel settings of the video standard that is currently selected. The pending
' Current* values are copied into GlobalVariables and stored with SaveSetting, and they are
' mirrored to mGlobalForm unless it is marked CanauxTVLocal. Then a per-standard text file is
' rewritten from the buttons in that standard's panel: first a group of records, one per channel
' button, then the block value, then the channel names. UpdateCanauxTV runs last, whichever branch
' was taken.
Imports System.IO

Partial Public Class CanauxTV
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only one branch runs. If CurrentStandardVideo matches none of the four standards, nothing is
    ''' saved, but UpdateCanauxTV is still called.
    ''' </summary>
    Private Sub SaveCustomSettingsTV()
        Dim ctrl As System.Windows.Forms.Control
        Dim btn As RegisControlLibrary.GradientButton
        Dim i As Integer

        If CurrentStandardVideo = StandardVideo.NTSC Then
            '------------------------------------------------------
            'BLOQUER CANAUX NTSC CANALS
            '------------------------------------------------------
            GlobalVariables.BloquerCanauxNTSC = CurrentBloquerCanauxNTSC
            ' VB's SaveSetting writes under the application name "CanauxTV", the bracketed section
            ' and the key "Canal". The value is stored as a string, so the code that reads it back
            ' must convert it.
            SaveSetting("CanauxTV", "[BLOQUER CANAUX NTSC]", "Canal", CStr(GlobalVariables.BloquerCanauxNTSC))
            ' The form-level copy is updated only when CanauxTVLocal is False. Otherwise only
            ' GlobalVariables and the stored setting change.
            If Not mGlobalForm.CanauxTVLocal Then
                mGlobalForm.mBloquerCanauxNTSC = CurrentBloquerCanauxNTSC
            End If
            ' StreamWriter with a bare file name resolves it against the current working directory
            ' and overwrites any existing file, so every save replaces the whole file.
            Using objWriter As New System.IO.StreamWriter("CanauxNTSC.txt")
                ' Records are written in ascending tag order from 2 to 69. Each record is three
                ' lines: the tag, the first image's ImageDsp and the value. A tag with no matching
                ' button writes nothing, so a reader must follow the same order and the same
                ' number of lines.
                For i = 2 To 69
                    For Each ctrl In PanelCanauxNTSC.Controls
                        If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                            If ctrl.Tag = i Then
                                objWriter.WriteLine(CStr(ctrl.Tag))
                                btn = CType(ctrl, RegisControlLibrary.GradientButton)
                                ' mImagesList(0) must exist on every tagged button, or this line
                                ' throws while the file is half written.
                                objWriter.WriteLine(btn.mImagesList(0).ImageDsp)
                                ' A button with no Value is saved as 1, so a reload never sees an
                                ' empty value line.
                                If IsNothing(btn.Value) Then
                                    objWriter.WriteLine(1)
                                Else
                                    objWriter.WriteLine(CStr(btn.Value))
                                End If
                                ' Exit For stops the search at the first button carrying tag i. A
                                ' duplicated tag therefore still yields one record.
                                Exit For
                            End If
                        End If
                    Next
                Next
                ' The block value marks the end of the button records and the start of the name
                ' lines.
                objWriter.WriteLine(GlobalVariables.BloquerCanauxNTSC)
                For i = 2 To 69
                    For Each ctrl In PanelCanauxNTSC.Controls
                        If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                            If ctrl.Tag = i Then
                                ' The tag maps to an array index by subtracting 2, so tag 2 is
                                ' element 0 and tag 69 is element 67. The tooltip text is copied
                                ' into Name before it is written, so the in-memory entry changes
                                ' as well. This loop has no Exit For, so a button sharing tag i
                                ' writes the name again.
                                GlobalVariables.CanauxNTSC(i - 2).Name = GlobalVariables.CanauxNTSC(i - 2).TooltipText
                                objWriter.WriteLine(GlobalVariables.CanauxNTSC(i - 2).Name)
                            End If
                        End If
                    Next
                Next
                objWriter.Close()
            End Using
        ElseIf CurrentStandardVideo = StandardVideo.PALBG Then
            '------------------------------------------------------
            'BLOQUER CANAUX PALBG CANALS
            '------------------------------------------------------
            GlobalVariables.BloquerCanauxPALBG = CurrentBloquerCanauxPALBG
            SaveSetting("CanauxTV", "[BLOQUER CANAUX PALBG]", "Canal", CStr(GlobalVariables.BloquerCanauxPALBG))
            If Not mGlobalForm.CanauxTVLocal Then
                mGlobalForm.mBloquerCanauxPALBG = CurrentBloquerCanauxPALBG
            End If
            Using objWriter As New System.IO.StreamWriter("CanauxPALBG.txt")
                For i = 2 To 61
                    ' Tags 13 to 20 are skipped in both passes. For example, i = 12 and i = 21 are
                    ' written, but i = 13 is not.
                    If Not (i > 12 And i < 21) Then
                        For Each ctrl In PanelCanauxPALBG.Controls
                            If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                                If ctrl.Tag = i Then
                                    objWriter.WriteLine(CStr(ctrl.Tag))
                                    btn = CType(ctrl, RegisControlLibrary.GradientButton)
                                    objWriter.WriteLine(btn.mImagesList(0).ImageDsp)
                                    If IsNothing(btn.Value) Then
                                        objWriter.WriteLine(1)
                                    Else
                                        objWriter.WriteLine(CStr(btn.Value))
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
                objWriter.WriteLine(GlobalVariables.BloquerCanauxPALBG)
                For i = 2 To 61
                    If Not (i > 12 And i < 21) Then
                        For Each ctrl In PanelCanauxPALBG.Controls
                            If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                                If ctrl.Tag = i Then
                                    ' The same i - 2 mapping as NTSC applies, so PALBG tag 61 uses
                                    ' element 59 and elements 11 to 18 are never touched.
                                    GlobalVariables.CanauxPALBG(i - 2).Name = GlobalVariables.CanauxPALBG(i - 2).TooltipText
                                    objWriter.WriteLine(GlobalVariables.CanauxPALBG(i - 2).Name)
                                End If
                            End If
                        Next
                    End If
                Next
                objWriter.Close()
            End Using
        ElseIf CurrentStandardVideo = StandardVideo.PALI Then
            '------------------------------------------------------
            'BLOQUER CANAUX PALI CANALS
            '------------------------------------------------------
            GlobalVariables.BloquerCanauxPALI = CurrentBloquerCanauxPALI
            SaveSetting("CanauxTV", "[BLOQUER CANAUX PALI]", "Canal", CStr(GlobalVariables.BloquerCanauxPALI))
            If Not mGlobalForm.CanauxTVLocal Then
                mGlobalForm.mBloquerCanauxPALI = CurrentBloquerCanauxPALI
            End If
            Using objWriter As New System.IO.StreamWriter("CanauxPALI.txt")
                ' PALI starts at tag 21 but keeps the i - 2 offset. Tag 21 therefore reads element
                ' 19, and elements 0 to 18 of CanauxPALI are not used here.
                For i = 21 To 61
                    For Each ctrl In PanelCanauxPALI.Controls
                        If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                            If ctrl.Tag = i Then
                                objWriter.WriteLine(CStr(ctrl.Tag))
                                btn = CType(ctrl, RegisControlLibrary.GradientButton)
                                objWriter.WriteLine(btn.mImagesList(0).ImageDsp)
                                If IsNothing(btn.Value) Then
                                    objWriter.WriteLine(1)
                                Else
                                    objWriter.WriteLine(CStr(btn.Value))
                                End If
                                Exit For
                            End If
                        End If
                    Next
                Next
                objWriter.WriteLine(GlobalVariables.BloquerCanauxPALI)
                For i = 21 To 61
                    For Each ctrl In PanelCanauxPALI.Controls
                        If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                            If ctrl.Tag = i Then
                                GlobalVariables.CanauxPALI(i - 2).Name = GlobalVariables.CanauxPALI(i - 2).TooltipText
                                objWriter.WriteLine(GlobalVariables.CanauxPALI(i - 2).Name)
                            End If
                        End If
                    Next
                Next
                objWriter.Close()
            End Using
        ElseIf CurrentStandardVideo = StandardVideo.SECAML Then
            '------------------------------------------------------
            'BLOQUER CANAUX SECAML / SECAML700 CANALS
            '------------------------------------------------------
            GlobalVariables.BloquerCanauxSECAML700 = CurrentBloquerCanauxSECAML700
            ' The SECAML branch saves two related groups, SECAML and SECAML700. Each group has a
            ' block value and one or more duplex gap values.
            GlobalVariables.DuplexGapSECAML700 = CurrentDuplexGapSECAML700
            GlobalVariables.BloquerCanauxSECAML = CurrentBloquerCanauxSECAML
            GlobalVariables.DuplexGapSECAML = CurrentDuplexGapSECAML
            GlobalVariables.DuplexGap10MHzSECAML = CurrentDuplexGap10MHzSECAML
            SaveSetting("CanauxTV", "[BLOQUER CANAUX SECAML700]", "Canal", CStr(GlobalVariables.BloquerCanauxSECAML700))
            SaveSetting("CanauxTV", "[Duplex Gap SECAML700]", "Duplex Gap", CStr(GlobalVariables.DuplexGapSECAML700))
            SaveSetting("CanauxTV", "[BLOQUER CANAUX SECAML]", "Canal", CStr(GlobalVariables.BloquerCanauxSECAML))
            SaveSetting("CanauxTV", "[Duplex Gap SECAML]", "Duplex Gap", CStr(GlobalVariables.DuplexGapSECAML))
            SaveSetting("CanauxTV", "[Duplex Gap 10MHz SECAML]", "Duplex Gap 10MHz", CStr(GlobalVariables.DuplexGap10MHzSECAML))
            ' Only the two block values are mirrored to the form. The three duplex gap values
            ' reach GlobalVariables and the stored settings only.
            If Not mGlobalForm.CanauxTVLocal Then
                mGlobalForm.mBloquerCanauxSECAML700 = CurrentBloquerCanauxSECAML700
                mGlobalForm.mBloquerCanauxSECAML = CurrentBloquerCanauxSECAML
            End If
            Using objWriter As New System.IO.StreamWriter("CanauxSECAML.txt")
                For i = 21 To 69
                    For Each ctrl In PanelCanauxSECAML.Controls
                        If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                            If ctrl.Tag = i Then
                                objWriter.WriteLine(CStr(ctrl.Tag))
                                btn = CType(ctrl, RegisControlLibrary.GradientButton)
                                objWriter.WriteLine(btn.mImagesList(0).ImageDsp)
                                If IsNothing(btn.Value) Then
                                    objWriter.WriteLine(1)
                                Else
                                    objWriter.WriteLine(CStr(btn.Value))
                                End If
                                Exit For
                            End If
                        End If
                    Next
                Next
                ' After the records, the file holds the SECAML block, its gap and its 10 MHz gap,
                ' then the names, then the SECAML700 block and its gap at the very end. The reader
                ' depends on this order.
                objWriter.WriteLine(GlobalVariables.BloquerCanauxSECAML)
                objWriter.WriteLine(GlobalVariables.DuplexGapSECAML)
                objWriter.WriteLine(GlobalVariables.DuplexGap10MHzSECAML)
                For i = 21 To 65
                    For Each ctrl In PanelCanauxSECAML.Controls
                        If TypeOf ctrl Is RegisControlLibrary.GradientButton Then
                            If ctrl.Tag = i Then
                                ' Tag 65 maps to element 63 by the same minus-two offset.
                                GlobalVariables.CanauxSECAML(i - 2).Name = GlobalVariables.CanauxSECAML(i - 2).TooltipText
                                objWriter.WriteLine(GlobalVariables.CanauxSECAML(i - 2).Name)
                            End If
                        End If
                    Next
                Next
                objWriter.WriteLine(GlobalVariables.BloquerCanauxSECAML700)
                objWriter.WriteLine(GlobalVariables.DuplexGapSECAML700)
                ' Close flushes the file here. End Using also disposes the writer if a write
                ' throws, but a partly written file is then left behind.
                objWriter.Close()
            End Using
        End If

        ' Runs after the file is written and the globals are set, so it sees the values saved
        ' above.
        UpdateCanauxTV()
    End Sub

End Class
