Namespace RALMETECSetting
    ''' <summary>
    ''' Daily discount setting held by GlobalSettingClass.DenniSleva.
    ''' </summary>
    <Serializable()>
    Public Class DenniSleva
    End Class
End Namespace
