// The hub's stand-in: shared parts its services build on (users, Basic and Bearer checks,
// HL7 parsing, SOAP reading and writing, PDF rendering).
using System.Collections.Concurrent;
using System.Security.Cryptography;
using System.Text;
using System.Text.Json;
using System.Xml.Linq;

namespace HubStandIn;

/// <summary>A provider account, named as the proxies name it.</summary>
public record Account(string ProviderAccountName, string ProviderName);

/// <summary>A Basic-auth user of data/users.json.</summary>
public record User(string Name, string Password, Account[] Accounts);

/// <summary>An OAuth client of data/users.json.</summary>
public record Client(string ClientId, string ClientSecret, Account[] Accounts);

/// <summary>Users, clients, tokens and the two auth checks.</summary>
public static class Hub
{
    record UsersFile(User[] Users, Client[] Clients);

    static readonly UsersFile Data = JsonSerializer.Deserialize<UsersFile>(
        File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "data", "users.json")),
        new JsonSerializerOptions { PropertyNameCaseInsensitive = true })!;

    static readonly ConcurrentDictionary<string, Client> Tokens = new();

    public static IReadOnlyList<User> Users => Data.Users;
    public static IReadOnlyList<Client> Clients => Data.Clients;

    /// <summary>The client with this id and secret, or null.</summary>
    public static Client? FindClient(string? id, string? secret) =>
        Data.Clients.FirstOrDefault(c => c.ClientId == id && c.ClientSecret == secret);

    /// <summary>A fresh random token tied to the client (and so to its accounts).</summary>
    public static string IssueToken(Client client)
    {
        var token = Convert.ToHexString(RandomNumberGenerator.GetBytes(24)).ToLowerInvariant();
        Tokens[token] = client;
        return token;
    }

    /// <summary>The user of the request's Basic credentials; when they are absent or wrong,
    /// answers 401 with a Basic challenge and returns null (the handler then just returns).</summary>
    public static User? Basic(HttpContext ctx)
    {
        string? name = null, password = null;
        var header = ctx.Request.Headers.Authorization.ToString();
        if (header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
        {
            try
            {
                var pair = Encoding.UTF8.GetString(Convert.FromBase64String(header[6..].Trim()));
                int colon = pair.IndexOf(':');
                if (colon >= 0) { name = pair[..colon]; password = pair[(colon + 1)..]; }
            }
            catch (FormatException) { }
        }
        var user = Data.Users.FirstOrDefault(u => u.Name == name && u.Password == password);
        if (user == null)
        {
            ctx.Response.StatusCode = 401;
            ctx.Response.Headers.WWWAuthenticate = "Basic realm=\"hub\"";
        }
        return user;
    }

    /// <summary>The client of the request's Bearer token; when it is missing or unknown,
    /// answers 401 and returns null.</summary>
    public static Client? Bearer(HttpContext ctx)
    {
        var header = ctx.Request.Headers.Authorization.ToString();
        if (header.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase)
            && Tokens.TryGetValue(header[7..].Trim(), out var client))
            return client;
        ctx.Response.StatusCode = 401;
        ctx.Response.Headers.WWWAuthenticate = "Bearer realm=\"hub\"";
        return null;
    }
}

/// <summary>An HL7 v2 message: segments on CR, LF or CRLF, fields on '|'.</summary>
public sealed class Hl7
{
    /// <summary>Each segment's fields; [0] is the segment id.</summary>
    public List<string[]> Segments { get; }

    Hl7(List<string[]> segments) => Segments = segments;

    public static Hl7 Parse(string text) => new(text
        .Split(new[] { "\r\n", "\r", "\n" }, StringSplitOptions.RemoveEmptyEntries)
        .Select(s => s.Split('|')).Where(f => f[0].Trim() != "").ToList());

    /// <summary>The segments with this id.</summary>
    public IEnumerable<string[]> All(string id) => Segments.Where(s => s[0] == id);

    /// <summary>Field n of the first segment with this id, numbered as HL7 does
    /// (MSH-1 is the '|' itself, so MSH-9 is the message type); "" when absent.</summary>
    public string Field(string id, int n)
    {
        var seg = All(id).FirstOrDefault();
        int i = id == "MSH" ? n - 1 : n;
        return seg != null && i > 0 && i < seg.Length ? seg[i] : "";
    }

    /// <summary>MSH-9, e.g. ORU^R01.</summary>
    public string Type => Field("MSH", 9);

    /// <summary>MSH-10, the message control id.</summary>
    public string ControlId => Field("MSH", 10);

    /// <summary>The ids among these that have no segment in the message.</summary>
    public List<string> Missing(params string[] ids) => ids.Where(id => !All(id).Any()).ToList();

    /// <summary>Why this is not a message of the given type (e.g. ORU^R01) that starts with MSH,
    /// holds the required segments and has a control id; none when it is. what names the message
    /// in the texts ("the order").</summary>
    public List<string> Errors(string what, string type, params string[] required)
    {
        if (Segments.Count == 0) return new() { $"{what} is empty" };
        var errors = Missing(required).Select(id => $"segment {id} is missing").ToList();
        if (Segments[0][0] != "MSH") errors.Add($"{what} does not start with MSH");
        if (!(Type + "^").StartsWith(type + "^")) errors.Add($"MSH-9 message type is '{Type}', expected {type}");
        if (ControlId == "") errors.Add("MSH-10 message control id is empty");
        return errors;
    }
}

/// <summary>Reading SOAP requests and writing rpc/encoded, document/literal and fault replies.</summary>
public static class Soap
{
    public static readonly XNamespace Env = "http://schemas.xmlsoap.org/soap/envelope/";
    public static readonly XNamespace Enc = "http://schemas.xmlsoap.org/soap/encoding/";
    public static readonly XNamespace Xsi = "http://www.w3.org/2001/XMLSchema-instance";
    public static readonly XNamespace Xsd = "http://www.w3.org/2001/XMLSchema";

    /// <summary>The request body as XML, or null when it is not XML.</summary>
    public static async Task<XDocument?> ReadAsync(HttpRequest req)
    {
        try { return await XDocument.LoadAsync(req.Body, LoadOptions.None, default); }
        catch (System.Xml.XmlException) { return null; }
    }

    /// <summary>The operation element: the first child of the Body.</summary>
    public static XElement? Operation(XDocument doc) =>
        doc.Root?.Element(Env + "Body")?.Elements().FirstOrDefault();

    /// <summary>The first element with this local name anywhere in the envelope, an href="#id"
    /// followed to the element with that id (rpc/encoded multi-refs).</summary>
    public static XElement? Find(XDocument doc, string localName)
    {
        var e = doc.Descendants().FirstOrDefault(x => x.Name.LocalName == localName);
        var href = (string?)e?.Attribute("href");
        if (href != null && href.StartsWith('#'))
            e = doc.Descendants().FirstOrDefault(x => (string?)x.Attribute("id") == href[1..]);
        return e;
    }

    /// <summary>The text of Find(doc, localName), or null.</summary>
    public static string? Value(XDocument doc, string localName) => Find(doc, localName)?.Value;

    /// <summary>The namespace of an element's xsi:type (e.g. of a parameter), or "".</summary>
    public static XNamespace TypeNamespace(XElement e)
    {
        var t = (string?)e.Attribute(Xsi + "type");
        int colon = t?.IndexOf(':') ?? -1;
        return colon < 0 ? XNamespace.None : e.GetNamespaceOfPrefix(t![..colon]) ?? XNamespace.None;
    }

    /// <summary>An xsd:string element for rpc/encoded replies (xsi:nil when value is null).</summary>
    public static XElement Str(string name, string? value) => value == null
        ? new XElement(name, new XAttribute(Xsi + "nil", "true"))
        : new XElement(name, new XAttribute(Xsi + "type", "xsd:string"), value);

    /// <summary>A soapenc:Array of xsd:string for rpc/encoded replies (xsi:nil when there are no items).</summary>
    public static XElement StrArray(string name, IReadOnlyCollection<string> items) => items.Count == 0 ? Str(name, null) :
        new(name, new XAttribute(Xsi + "type", "soapenc:Array"),
            new XAttribute(Enc + "arrayType", $"xsd:string[{items.Count}]"),
            items.Select(i => Str("item", i)));

    /// <summary>A struct element of type typeNs:typeName with inline children.</summary>
    public static XElement Struct(string name, XNamespace typeNs, string typeName, params object[] children) =>
        new(name, new XAttribute(XNamespace.Xmlns + "t", typeNs.NamespaceName),
            new XAttribute(Xsi + "type", "t:" + typeName), children);

    /// <summary>rpc/encoded reply to the request's operation:
    /// &lt;m:opResponse xmlns:m="the request's namespace"&gt;result&lt;/m:opResponse&gt;.</summary>
    public static Task WriteRpc(HttpContext ctx, XDocument request, XElement result)
    {
        var op = Operation(request)!;
        XNamespace m = op.Name.Namespace;
        return Write(ctx, 200, new XElement(m + (op.Name.LocalName + "Response"),
            new XAttribute(XNamespace.Xmlns + "m", m.NamespaceName),
            new XAttribute(Env + "encodingStyle", Enc.NamespaceName), result));
    }

    /// <summary>document/literal reply to the request's operation: wrapper opResponse in the
    /// request's namespace, holding resultName (same namespace) with unqualified children.</summary>
    public static Task WriteLiteral(HttpContext ctx, XDocument request, string resultName, params object[] children)
    {
        var op = Operation(request)!;
        XNamespace m = op.Name.Namespace;
        return Write(ctx, 200, new XElement(m + (op.Name.LocalName + "Response"),
            new XAttribute(XNamespace.Xmlns + "m", m.NamespaceName),
            new XElement(m + resultName, children)));
    }

    /// <summary>A SOAP fault (HTTP 500); code is Client or Server, detail goes in &lt;detail&gt;.</summary>
    public static Task WriteFault(HttpContext ctx, string code, string message, string detail) =>
        Write(ctx, 500, new XElement(Env + "Fault",
            new XElement("faultcode", "soap:" + code), new XElement("faultstring", message),
            new XElement("detail", new XElement("message", detail))));

    static async Task Write(HttpContext ctx, int status, XElement body)
    {
        var env = new XElement(Env + "Envelope",
            new XAttribute(XNamespace.Xmlns + "soap", Env.NamespaceName),
            new XAttribute(XNamespace.Xmlns + "soapenc", Enc.NamespaceName),
            new XAttribute(XNamespace.Xmlns + "xsi", Xsi.NamespaceName),
            new XAttribute(XNamespace.Xmlns + "xsd", Xsd.NamespaceName),
            new XElement(Env + "Body", body));
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = "text/xml; charset=utf-8";
        await ctx.Response.WriteAsync("<?xml version=\"1.0\" encoding=\"utf-8\"?>" + env.ToString(SaveOptions.DisableFormatting));
    }
}

/// <summary>Renders text as a minimal one-page PDF.</summary>
public static class Pdf
{
    /// <summary>A one-page PDF (Letter, Helvetica 10pt) showing the text's lines; lines past the
    /// page's foot are cut. Non-ASCII characters become '?'.</summary>
    public static byte[] Render(string text)
    {
        var lines = text.Replace("\r\n", "\n").Split('\n', '\r').Take(60)
            .Select(l => "(" + l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)") + ") '");
        var content = "BT /F1 10 Tf 12 TL 50 760 Td\n" + string.Join("\n", lines) + "\nET";
        string[] objects =
        {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
            $"<< /Length {content.Length} >>\nstream\n{content}\nendstream",
        };
        var pdf = new StringBuilder("%PDF-1.4\n");
        var offsets = new List<int>();
        for (int i = 0; i < objects.Length; i++)
        {
            offsets.Add(pdf.Length);
            pdf.Append($"{i + 1} 0 obj\n{objects[i]}\nendobj\n");
        }
        int xref = pdf.Length;
        pdf.Append($"xref\n0 {objects.Length + 1}\n0000000000 65535 f \n");
        foreach (var o in offsets) pdf.Append($"{o:D10} 00000 n \n");
        pdf.Append($"trailer\n<< /Size {objects.Length + 1} /Root 1 0 R >>\nstartxref\n{xref}\n%%EOF\n");
        return Encoding.ASCII.GetBytes(pdf.ToString());
    }
}
