''' <summary>
''' Holds Shared fields that forms read and write directly, without creating an instance, so their
''' values last for the lifetime of the application. Form2 reads fichero as the path of the file to
''' show. The string fields start empty, switch and lineas start at zero, and licencia starts False.
''' </summary>
Public Class GlobalVariables
    Public Shared switch As Integer = 0
    Public Shared fichero As String = ""
    Public Shared registrado As String = ""
    Public Shared fichero_attach As String = ""
    Public Shared licencia As Boolean = False
    Public Shared lineas As Integer = 0
    Public Shared log As String = ""
    ''' <summary>
    ''' HTML markup in which &amp;lt;enter&amp;gt; is escaped, so that an HTML renderer shows the
    ''' angle brackets literally instead of reading them as a tag.
    ''' </summary>
    Public Shared support As String = "<html><body>Welcome! Bulk Mail v1.0 ¡galviLor! Software, can send bulk e-mails using Outlook from a big list of e-mails. It permits to enter html code in the body for a good presentation design. Can configure too Delivery and Reading confirmation. Attach a file if you need. You can use Outlook for check the status of delivery and read.<br><br>Requisites:<br>Having installed the Microsoft Framework 4.0.<br>Recommended use Windows 7/8.<br>Open Outlook before sending mass e-mails.<br>Each line of the mailing list must have a &lt;enter&gt; character at the end of it.<br><br>Free Version:<br>It's a TOTAL FULL version free. For DONATE! please contact to donations@software.example.<br><br>FAQ:<br>Outlook must be open before sending E-Mails?<br>Yes. Since the delivery process is done through MAPI. This also allows the revision of the status of sending / reading emails from Outlook.</body></html>"
End Class
