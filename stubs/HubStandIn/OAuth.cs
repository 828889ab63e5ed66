// The hub's stand-in: the OAuth2 token endpoint (client_credentials), whose tokens the Bearer
// services accept; called by 002, 004 and 011.
using Microsoft.AspNetCore.WebUtilities;

namespace HubStandIn;

public static class OAuth
{
    const int ExpiresIn = 3600;

    public static void Map(WebApplication app) => app.MapPost("/hub-authorization-server/oauth2/token", Token);

    /// <summary>Form body grant_type=client_credentials&amp;client_id=…&amp;client_secret=… (read
    /// from the body whatever content type is declared) → JSON access_token; else 401 JSON error.</summary>
    static async Task<IResult> Token(HttpRequest request)
    {
        var form = QueryHelpers.ParseQuery(await new StreamReader(request.Body).ReadToEndAsync());
        string Get(string key) => form.TryGetValue(key, out var v) ? v.ToString() : "";
        if (Get("grant_type") != "client_credentials")
            return Results.Json(new { error = "unsupported_grant_type",
                error_description = $"grant_type '{Get("grant_type")}' is not supported; use client_credentials" }, statusCode: 401);
        var client = Hub.FindClient(Get("client_id"), Get("client_secret"));
        if (client == null)
            return Results.Json(new { error = "invalid_client",
                error_description = $"Bad client credentials for client_id '{Get("client_id")}'" }, statusCode: 401);
        return Results.Json(new { access_token = Hub.IssueToken(client), token_type = "bearer", expires_in = ExpiresIn });
    }
}
