Option Strict Off
Option Explicit On

Namespace swEncuestas
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub F_XTS088SP_RecuperaReservacionCompletedEventHandler(ByVal sender As Object, ByVal e As F_XTS088SP_RecuperaReservacionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub F_XTS089SP_RecuperaCodigoPromocionCompletedEventHandler(ByVal sender As Object, ByVal e As F_XTS089SP_RecuperaCodigoPromocionCompletedEventArgs)
    
End Namespace
