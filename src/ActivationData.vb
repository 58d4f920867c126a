Public Class ActivationData
    ''' <summary>
    ''' Const values are copied into referencing assemblies at compile time, so changing these
    ''' strings requires rebuilding those assemblies too.
    ''' </summary>
    Public Const userInfo As String = "IFBMUyBBUFBMSUNBRA=="
    Public Const userSignature As String = "sW+s8HC6tkGVPzl6VMfky0YMdNJG0Vy9hYwzbTULOkNNo0/lGq+17AnomRLzS+H2AHa/rRPE+kxk/v8XLD166ElIqB4Yj6S5gqrgZNjKqKzdqGk8J2ONYwvjdXQ67NXeCxG18Sks+ZhJbhDrpfcBsxMnqMVUoPw5Akoz92gUkXbsbV2xdfNj1ZuMeiEneMDmf+qqKUIB/twBUAWH50rgYKWSX/isccrr4H5GQ66tfilIpv5mb7CArNK8WUhSeCoV5BYL8/8NVjOXiHOQDbDqNbm8ZRxVeGJoHtyH/zatyB6S0egsqov+RBP66TSC2BNmF/FTRzmcNpplgfWClVzZh2sLLsLOzjBdVezayKG9ANhgcVlM9YP1fbMJkw9tyGqBiEqq7txM4ma7ltF9eHECYcZOUaMLnX3r4G4+FHvMHSIgIDEfcaY741sbHZ5+lXCCZvaX+Rr5/LBWhizaLMgGWIOca6ta8fUhB1G6DT+m9sTASd9JMB9MOIHJk6/sOm+rqLieLIU/BQ6VqYoGdoAEXQ6SdSm0jZO7ZQD9fB8uC+fNrPB8GX0KEQMKloZpMrhqZUUNHowwOzjilCwlCFLH8OO5/AILZfZfFoG3VKgPWG17jb7TAeYlDK/nzthkIUTiSpjppcEeLEixPN7wv+oVzYkmdTAwmscqz/B23+toOPI="

    ''' <summary>
    ''' Both members are Const, so reading them never needs an instance.
    ''' </summary>
    Public Sub New()

    End Sub

End Class
