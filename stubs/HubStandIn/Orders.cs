// The hub's stand-in: orders. One store and one set of checks behind three endpoints:
// 002's SOAP document/literal submitOrder and base64 HL7 submission (Bearer), and 010's SOAP
// rpc/encoded submitOrder and getOrderDocuments (Basic), whose ABN and REQ documents are PDFs
// rendered from the stored order.
using System.Collections.Concurrent;
using System.Text;
using System.Xml.Linq;

namespace HubStandIn;

public static class Orders
{
    /// <summary>An accepted order: its transaction uid, message and when it came.</summary>
    record Stored(string Uid, Hl7 Message, DateTime Received);

    /// <summary>Accepted orders by (sender, MSH-10).</summary>
    static readonly ConcurrentDictionary<(string Owner, string ControlId), Stored> Store = new();

    public static void Map(WebApplication app)
    {
        app.MapPost("/hub-ws-resource-server/oauth2/orders/submission/service", SubmitLiteral);
        app.MapPost("/hub-resource-server/oauth2/order/submission", SubmitBase64);
        app.MapPost("/orders/service", RpcService);
    }

    /// <summary>The validation errors of an order (none when it is an ORM^O01 with MSH, PID, ORC
    /// and OBR and a control id).</summary>
    static List<string> Check(Hl7 m) => m.Errors("the order", "ORM^O01", "MSH", "PID", "ORC", "OBR");

    /// <summary>Checks the order and stores it when it passes: the new transaction uid, or null.</summary>
    static string? Accept(string owner, Hl7 m, List<string> errors)
    {
        errors.AddRange(Check(m));
        if (errors.Count > 0) return null;
        var uid = Guid.NewGuid().ToString("N");
        Store[(owner, m.ControlId)] = new Stored(uid, m, DateTime.Now);
        return uid;
    }

    /// <summary>The order sent in base64, parsed; an empty message (and an error) when it is not base64.</summary>
    static Hl7 Decode(string? base64, List<string> errors)
    {
        try { return Hl7.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(base64 ?? ""))); }
        catch (FormatException) { errors.Add("hl7Order is not base64"); return Hl7.Parse(""); }
    }

    static string ResponseMsg(Hl7 m, string? uid, List<string> errors) => uid != null
        ? $"Order {m.ControlId} accepted for patient {Name(m)}: {m.All("OBR").Count()} test(s); transaction {uid}"
        : $"Order {(m.ControlId == "" ? "without control id" : m.ControlId)} refused: {string.Join("; ", errors)}";

    /// <summary>An HL7 ACK answering the order's sender: MSA|AA|MSH-10 or MSA|AR|MSH-10|reasons.</summary>
    static string Ack(Hl7 m, string? uid, List<string> errors) =>
        $"MSH|^~\\&|{m.Field("MSH", 5)}|{m.Field("MSH", 6)}|{m.Field("MSH", 3)}|{m.Field("MSH", 4)}|" +
        $"{DateTime.Now:yyyyMMddHHmmss}||ACK^O01|{uid ?? Guid.NewGuid().ToString("N")}|P|{m.Field("MSH", 12)}\r" +
        (uid != null ? $"MSA|AA|{m.ControlId}|{ResponseMsg(m, uid, errors)}\r"
                     : $"MSA|AR|{m.ControlId}|{string.Join("; ", errors)}\r");

    /// <summary>002 JAX-WS: SOAP document/literal submitOrder, Bearer.</summary>
    static async Task SubmitLiteral(HttpContext ctx)
    {
        var client = Hub.Bearer(ctx);
        if (client == null) return;
        var request = await Soap.ReadAsync(ctx.Request);
        if (request == null || Soap.Operation(request)?.Name.LocalName != "submitOrder" || Soap.Find(request, "hl7Order") == null)
        {
            await Soap.WriteFault(ctx, "Client", "Not a submitOrder request", "The service takes submitOrder with an hl7Order.");
            return;
        }
        var errors = new List<string>();
        var m = Decode(Soap.Value(request, "hl7Order"), errors);
        var uid = Accept(client.ClientId, m, errors);
        await Soap.WriteLiteral(ctx, request, "Result",
            new XElement("responseMsg", ResponseMsg(m, uid, errors)),
            new XElement("status", uid != null ? "success" : "failure"),
            new XElement("hl7OrderAck", Convert.ToBase64String(Encoding.UTF8.GetBytes(Ack(m, uid, errors)))),
            new XElement("messageControlId", m.ControlId),
            new XElement("orderTransactionUid", uid),
            errors.Select(e => new XElement("validationErrors", e)));
    }

    /// <summary>002 JAX-RS: the body is the order in base64; the reply the base64 of its ACK.</summary>
    static async Task SubmitBase64(HttpContext ctx)
    {
        var client = Hub.Bearer(ctx);
        if (client == null) return;
        var errors = new List<string>();
        var m = Decode(await new StreamReader(ctx.Request.Body).ReadToEndAsync(), errors);
        var uid = Accept(client.ClientId, m, errors);
        ctx.Response.ContentType = "text/plain";
        await ctx.Response.WriteAsync(Convert.ToBase64String(Encoding.UTF8.GetBytes(Ack(m, uid, errors))));
    }

    /// <summary>010: SOAP rpc/encoded submitOrder and getOrderDocuments, Basic.</summary>
    static async Task RpcService(HttpContext ctx)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return;
        var request = await Soap.ReadAsync(ctx.Request);
        var op = request == null ? null : Soap.Operation(request)?.Name.LocalName;
        var param = op == "submitOrder" ? Soap.Find(request!, "order") : op == "getOrderDocuments" ? Soap.Find(request!, "request") : null;
        if (param == null)
        {
            await Soap.WriteFault(ctx, "Client", "Not a submitOrder or getOrderDocuments request",
                "The service takes submitOrder(order) and getOrderDocuments(request).");
            return;
        }
        var errors = new List<string>();
        var m = Decode(Soap.Value(request!, "hl7Order"), errors);
        XNamespace ns = Soap.TypeNamespace(param);
        if (op == "submitOrder")
        {
            var uid = Accept(user.Name, m, errors);
            await Soap.WriteRpc(ctx, request!, Soap.Struct("result", ns, "OrderResponse", Reply(m, uid, errors)));
            return;
        }

        var types = Soap.Find(request!, "orderSupportRequests")?.Elements().Select(e => e.Value).ToList() ?? new();
        Store.TryGetValue((user.Name, m.ControlId), out var order);
        var docs = types.Select(type => Document(ns, order, m.ControlId, type)).ToList();
        var found = order != null && docs.Count > 0 && docs.All(d => (string?)d.Element("success") == "true");
        if (order == null) errors.Add($"no order with control id '{m.ControlId}' was submitted by {user.Name}");
        if (types.Count == 0) errors.Add("no document types were requested");
        await Soap.WriteRpc(ctx, request!, Soap.Struct("result", ns, "OrderSupportServiceResponse",
            Soap.Str("responseMsg", order == null ? errors[0] : $"{docs.Count(d => (string?)d.Element("success") == "true")} of {docs.Count} document(s) for order {m.ControlId}"),
            Soap.Str("status", found ? "success" : "failure"),
            Soap.Str("messageControlId", m.ControlId),
            Soap.Str("orderTransactionUid", order?.Uid),
            Soap.StrArray("validationErrors", errors),
            new XElement("orderSupportDocuments", new XAttribute(Soap.Xsi + "type", "soapenc:Array"),
                new XAttribute(Soap.Enc + "arrayType", $"d:OrderSupportDocument[{docs.Count}]"),
                new XAttribute(XNamespace.Xmlns + "d", SupportNamespace(ns).NamespaceName), docs)));
    }

    /// <summary>The rpc/encoded members of an OrderResponse.</summary>
    static object[] Reply(Hl7 m, string? uid, List<string> errors) => new object[]
    {
        Soap.Str("responseMsg", ResponseMsg(m, uid, errors)),
        Soap.Str("status", uid != null ? "success" : "failure"),
        Soap.Str("messageControlId", m.ControlId == "" ? null : m.ControlId),
        Soap.Str("orderTransactionUid", uid),
        Soap.StrArray("validationErrors", errors),
    };

    /// <summary>The documents' type namespace: the request types' namespace with its last part
    /// (webservice) replaced by support, as the proxy's types have them.</summary>
    static XNamespace SupportNamespace(XNamespace ns) =>
        ns.NamespaceName[..(ns.NamespaceName.LastIndexOf('.') + 1)] + "support";

    /// <summary>One requested document: a PDF of the stored order, or success false and why.</summary>
    static XElement Document(XNamespace ns, Stored? order, string controlId, string type)
    {
        string? text = order == null ? null : type switch
        {
            "ABN" => Abn(order),
            "REQ" => Req(order),
            _ => null,
        };
        string message = order == null ? $"no order with control id '{controlId}'"
            : text == null ? $"unknown document type '{type}' (ABN and REQ are known)"
            : $"{type} for order {controlId}, patient {Name(order.Message)}";
        return Soap.Struct("item", SupportNamespace(ns), "OrderSupportDocument",
            text == null ? new XElement("documentData", new XAttribute(Soap.Xsi + "nil", "true"))
                : new XElement("documentData", new XAttribute(Soap.Xsi + "type", "xsd:base64Binary"), Convert.ToBase64String(Pdf.Render(text))),
            Soap.Str("documentType", type),
            Soap.Str("requestStatus", text == null ? "failure" : "success"),
            Soap.Str("responseMessage", message),
            new XElement("success", new XAttribute(Soap.Xsi + "type", "xsd:boolean"), text == null ? "false" : "true"));
    }

    /// <summary>PID-5 as "Last, First Middle".</summary>
    static string Name(Hl7 m)
    {
        var p = m.Field("PID", 5).Split('^');
        return p[0] + (p.Length > 1 && p[1] != "" ? ", " + string.Join(" ", p.Skip(1).Where(s => s != "")) : "");
    }

    /// <summary>The patient lines and one line per OBR (placer number, test code and name).</summary>
    static IEnumerable<string> PatientAndTests(Stored o) => new[]
    {
        $"Patient: {Name(o.Message)}   ID: {o.Message.Field("PID", 3).Split('^')[0]}   Born: {o.Message.Field("PID", 7)}   Sex: {o.Message.Field("PID", 8)}",
        $"Ordering provider: {string.Join(" ", o.Message.Field("ORC", 12).Split('^').Skip(1).Where(s => s != ""))}",
        "", "Tests:",
    }.Concat(o.Message.All("OBR").Select(obr =>
        $"  {(obr.Length > 2 ? obr[2] : "")}  {string.Join(" ", (obr.Length > 4 ? obr[4] : "").Split('^').Take(2))}"));

    static string Abn(Stored o) => string.Join("\n", new[]
    {
        "ADVANCE BENEFICIARY NOTICE OF NONCOVERAGE (ABN)", "",
        $"Order {o.Message.ControlId}   Transaction {o.Uid}   {o.Received:yyyy-MM-dd HH:mm}",
    }.Concat(PatientAndTests(o)).Concat(new[]
    {
        "", "The payer may not pay for the tests above. You may choose to receive them and pay",
        "for them yourself if the payer does not.", "",
        "Option 1: I want the tests listed above.   Option 2: I do not want them.", "",
        "Signature: ______________________________   Date: ____________",
    }));

    static string Req(Stored o) => string.Join("\n", new[]
    {
        "LABORATORY REQUISITION", "",
        $"Order {o.Message.ControlId}   Transaction {o.Uid}   Received {o.Received:yyyy-MM-dd HH:mm}",
        $"From: {o.Message.Field("MSH", 3)} {o.Message.Field("MSH", 4)}   To: {o.Message.Field("MSH", 5)} {o.Message.Field("MSH", 6)}",
    }.Concat(PatientAndTests(o)).Concat(new[]
    {
        "", $"Collected: {o.Message.Field("OBR", 7)}   Tests ordered: {o.Message.All("OBR").Count()}",
    }));
}
