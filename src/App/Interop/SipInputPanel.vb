' Declares Windows CE coredll.dll imports that show or hide the soft input panel and play sounds.
Namespace App.Interop
Public Class SipInputPanel
    ''' <summary>
    ''' SipShowIM takes these values: SIPF_ON shows the input panel and SIPF_OFF hides it.
    ''' </summary>
    Private Enum SIPStatus
        SIPF_OFF = &H0
        SIPF_ON = &H1
    End Enum

    <System.Runtime.InteropServices.DllImport("coredll.dll")> _
    Private Shared Function SipShowIM(ByVal i As SIPStatus) As Integer
    End Function

End Class

Public Class SoundPlayer
    ''' <summary>
    ''' The byte array is passed as a pointer, so it holds either the wide-character sound name or
    ''' the sound data, as the flags select.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("coredll.dll")> _
    Private Shared Function PlaySoundW(ByVal szSound As Byte(), ByVal hMod As IntPtr, ByVal playSoundFlags As Integer) As Integer
    End Function

End Class
End Namespace
