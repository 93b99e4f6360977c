Imports System.Text.Json.Serialization

Namespace Models

    ''' <summary>GET /subscriptions/ai-tokens → the caller's balance + recent ledger.</summary>
    Public Class AiTokenBalanceDto
        <JsonPropertyName("balance")> Public Property Balance As Integer
        <JsonPropertyName("expires_at")> Public Property ExpiresAt As Date?
        ''' <summary>
        ''' Taken as sent by the server. It is not derived from ExpiresAt, so it can disagree with
        ''' DaysLeft, which uses the local clock.
        ''' </summary>
        <JsonPropertyName("expired")> Public Property Expired As Boolean
        ''' <summary>AI image generations = full image tokens. Free-text conversational edits charge
        ''' nothing themselves (the model decides when to generate, each generation costs its own
        ''' tokens). A conversation included at least one generation ⇒ the combined charge; a
        ''' text-only conversation costs nothing.</summary>
        <JsonPropertyName("image_tokens")> Public Property ImageTokens As Integer = 4
        ''' <summary>Relief-generator runs cost whole tokens. The UI keeps the estimated run cost
        ''' as a preview and tells the user and gets confirmation once the run actually finishes.</summary>
        <JsonPropertyName("relief_tokens")> Public Property ReliefTokens As Integer = 5
        ''' <summary>
        ''' "AUD" stays only when the response omits currency.
        ''' </summary>
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        ''' <summary>Lifetime paid tokens bought. Zero ⇒ the account has lived on the free tier only.</summary>
        <JsonPropertyName("total_purchased")> Public Property TotalPurchased As Integer
        ''' <summary>Lifetime tokens spent+lapsed. Informational.</summary>
        <JsonPropertyName("total_used")> Public Property TotalUsed As Integer
        ''' <summary>'free' | 'starter' | 'pro' — drives the per-plan credit amount + renewal cadence.</summary>
        <JsonPropertyName("plan_tier")> Public Property PlanTier As String = "free"
        ''' <summary>Credits the current plan grants per renewal cycle (monthly, or yearly for Pro).</summary>
        <JsonPropertyName("monthly_allowance")> Public Property MonthlyAllowance As Integer
        ''' <summary>Credits that lapsed unused at the last renewal — shown so the user knows what rolled over.</summary>
        <JsonPropertyName("expired_balance")> Public Property ExpiredBalance As Integer

        ''' <summary>A brand-new (free-tier only) account: never purchased tokens and no monthly plan allowance.</summary>
        Public ReadOnly Property IsFreeOnly As Boolean
            Get
                ' This is true only when both are zero or below. Any purchase or any plan
                ' allowance makes it false.
                Return TotalPurchased <= 0 AndAlso MonthlyAllowance <= 0
            End Get
        End Property

        ''' <summary>Whole days until expiry, or null if there's no expiry (no paid pack bought yet).</summary>
        Public ReadOnly Property DaysLeft As Integer?
            Get
                ' A null or absent expires_at means no expiry, so this returns Nothing rather than
                ' a count.
                If Not ExpiresAt.HasValue Then Return Nothing
                ' Ceiling counts any part day as a whole one: 1.2 days left gives 2. Past expiry
                ' this gives 0 or less: -0.5 gives 0 and -1.5 gives -1. ToLocalTime brings the
                ' expiry to the same clock as DateTime.Now, and a value of Unspecified kind is
                ' treated as UTC.
                Return CInt(Math.Ceiling((ExpiresAt.Value.ToLocalTime() - DateTime.Now).TotalDays))
            End Get
        End Property
    End Class

    ''' <summary>One row of GET /subscriptions/ai-tokens/packs — a tier the user can buy a top-up of.
    ''' The server is authoritative on the price so the UI can never send a price we don't accept.</summary>
    Public Class AiTokenPackDto
        <JsonPropertyName("id")> Public Property Id As String = String.Empty
        <JsonPropertyName("tokens")> Public Property Tokens As Integer
        ''' <summary>
        ''' The amount is in minor units: 1999 is 19.99 in Currency.
        ''' </summary>
        <JsonPropertyName("amount_cents")> Public Property AmountCents As Long
        ''' <summary>
        ''' "AUD" stays only when the response omits currency.
        ''' </summary>
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        ''' <summary>Preset tiers: "Starter", "Standard", "Pro", "Studio".</summary>
        <JsonPropertyName("label")> Public Property Label As String = String.Empty
    End Class

    ''' <summary>POST /subscriptions/ai-tokens/checkout response.</summary>
    Public Class AiCheckoutDto
        ''' <summary>Hosted Stripe Checkout URL — the UI just opens it in a browser.</summary>
        <JsonPropertyName("url")> Public Property Url As String = String.Empty
        ''' <summary>
        ''' This has no default, so it is Nothing when absent, unlike Url, which falls back to an
        ''' empty string.
        ''' </summary>
        <JsonPropertyName("session_id")> Public Property SessionId As String
    End Class

    ''' <summary>GET /subscriptions/ai-tokens/terms — current generative AI token terms. Shown before purchase.</summary>
    Public Class AiTokenTermsDto
        <JsonPropertyName("version")> Public Property Version As String = String.Empty
        ''' <summary>
        ''' This is not nullable. A missing field leaves DateTime.MinValue.
        ''' </summary>
        <JsonPropertyName("effective_at")> Public Property EffectiveAt As DateTime
        <JsonPropertyName("markdown")> Public Property Markdown As String = String.Empty
        <JsonPropertyName("summary")> Public Property Summary As String = String.Empty
    End Class

    ''' <summary>One AI-generated image on AiChatMessageDto (via refinement or first generation).
    ''' URLs are NOT on this DTO — they expire after 10 minutes so listings would rot; the controller
    ''' still mints fresh 10-minute SAS pointers per request into CustomImageDto.Images by index.</summary>
    Public Class AiGeneratedImageDto
        <JsonPropertyName("index")> Public Property Index As Integer
        <JsonPropertyName("width")> Public Property Width As Integer
        <JsonPropertyName("height")> Public Property Height As Integer
    End Class

End Namespace
