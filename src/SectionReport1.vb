Partial Public Class SectionReport1

End Class
