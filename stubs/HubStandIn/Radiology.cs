// The hub's stand-in: radiology results (SOAP rpc/encoded submitRadiologyResult, Basic auth),
// called by 007 and 012.
using System.Collections.Concurrent;
using System.Text;

namespace HubStandIn;

public static class Radiology
{
    /// <summary>Accepted results: who sent them and their message.</summary>
    static readonly ConcurrentQueue<(string User, Hl7 Message)> Accepted = new();

    public static void Map(WebApplication app) => app.MapPost("/radiology/result/service", Submit);

    static async Task Submit(HttpContext ctx)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return;
        var request = await Soap.ReadAsync(ctx.Request);
        var param = request == null ? null : Soap.Find(request, "radiologyResult");
        if (param == null || Soap.Operation(request!)?.Name.LocalName != "submitRadiologyResult")
        {
            await Soap.WriteFault(ctx, "Client", "Not a submitRadiologyResult request",
                "The service takes submitRadiologyResult with a radiologyResult parameter.");
            return;
        }

        var errors = new List<string>();
        Hl7 message = Hl7.Parse("");
        try
        {
            message = Hl7.Parse(Encoding.Latin1.GetString(Convert.FromBase64String(Soap.Value(request!, "hl7RadiologyResult") ?? "")));
        }
        catch (FormatException) { errors.Add("hl7RadiologyResult is not base64"); }
        if (errors.Count == 0 && message.Segments.Count == 0) errors.Add("hl7RadiologyResult is empty");
        else if (errors.Count == 0) errors.AddRange(message.Errors("the message", "ORU^R01", "MSH", "PID", "OBR", "OBX"));

        string id10 = message.ControlId, status, text;
        if (errors.Count == 0)
        {
            Accepted.Enqueue((user.Name, message));
            status = "success";
            text = $"Radiology result {id10} accepted for order {message.Field("OBR", 3)}: " +
                $"{message.All("OBX").Count()} OBX segment(s); result {Accepted.Count} received by the hub";
        }
        else
        {
            status = "failure";
            text = $"Radiology result {(id10 == "" ? "without control id" : id10)} refused: {errors.Count} validation error(s)";
        }
        await Soap.WriteRpc(ctx, request!, Soap.Struct("result", Soap.TypeNamespace(param), "RadiologyResultResponse",
            Soap.Str("responseMsg", text), Soap.Str("status", status),
            Soap.Str("messageControlId", id10 == "" ? null : id10),
            Soap.StrArray("validationErrors", errors)));
    }
}
