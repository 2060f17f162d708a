Partial Public Class cls_TextTranslation

    ''' <summary>Text numbers of the PIN login form.</summary>
    Friend Enum FormText
        FrmPinNumber = 1
        LoginTxt
        RegisterText2
        RegisterText3
        UserName
        PinNumber
        DoNotHaveAcount
        CreateAcountForFree
        OK_
        Cancel_
        Caption
        Done
        ErrorMessage
        FailedConnectToServer
        FailedConnectToServerEn
        FailedRegistration
        NotCompleted
        SuccessfulRegistration
    End Enum

    ''' <summary>A drawing tool's name in the current language, from the same table.</summary>
    Friend Shared Function ArabizingDrawingText(ByVal frm As String, ByVal textID As Integer) As Object
        Return ArabizingFormText(frm, textID)
    End Function

    ''' <summary>The file filter of the image drawing's open dialog.</summary>
    Friend Shared ReadOnly Property ArabizingImageFilterText() As String
        Get
            Return "Images (*.bmp;*.gif;*.jpg;*.jpeg;*.png)|*.bmp;*.gif;*.jpg;*.jpeg;*.png"
        End Get
    End Property

    Friend Shared ReadOnly Property ArabizingTitleOf_Image_File() As String
        Get
            Return "Open Image"
        End Get
    End Property

End Class
