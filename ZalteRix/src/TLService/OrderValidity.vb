Option Strict Off
Option Explicit On

Namespace TLService
    
    ' The order validity that SendOrder, SendCommOrderRISK and SendRISKOrders carry; the members are
    ' written by name, in this order.
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tradeservice.example/")>  _
    Public Enum OrderValidity
        
        '''<remarks/>
        Day
        
        '''<remarks/>
        GTD
        
        '''<remarks/>
        GTC
        
        '''<remarks/>
        IOC
        
        '''<remarks/>
        EOS
        
        '''<remarks/>
        FOK
    End Enum
End Namespace
