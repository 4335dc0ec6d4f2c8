' The message template types: the values are the MessageTypeID rows of qMessageType (1 'Quote Email Body', 2 'Email Template').
Public Enum g_enumMessageTemplate
    QuoteEmailBody = 1
    EmailTemplate = 2
End Enum
