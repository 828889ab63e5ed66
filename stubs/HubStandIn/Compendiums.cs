// The hub's stand-in: compendiums (GET, Basic auth), called by 005. The files are those in
// data/compendiums/full and data/compendiums/delta; each user is told of each file once as new,
// then as previously notified until the user acknowledges it.
using System.Collections.Concurrent;

namespace HubStandIn;

public static class Compendiums
{
    const string Base = "/rest/compendiums/v1/";
    static readonly string Folder = Path.Combine(AppContext.BaseDirectory, "data", "compendiums");
    static readonly string[] Kinds = { "full", "delta" };

    /// <summary>Per user: each file told of ("kind/name") with the transaction that first listed it,
    /// and the files acknowledged.</summary>
    sealed class State
    {
        public readonly Dictionary<string, string> Listed = new();
        public readonly HashSet<string> Acked = new();
    }

    static readonly ConcurrentDictionary<string, State> States = new();

    public static void Map(WebApplication app)
    {
        app.MapGet(Base + "verifyCompendiumsAccess", Verify);
        app.MapGet(Base + "requestCompendiums", Request);
        app.MapGet(Base + "retrieveCompendium/{transactionId}/{kind}/{fileName}", Retrieve);
        app.MapGet(Base + "acknowledgeCompendium/{transactionId}/{kind}/{fileName}", Acknowledge);
    }

    /// <summary>The file names of one kind, sorted.</summary>
    static IEnumerable<string> Files(string kind) =>
        Directory.GetFiles(Path.Combine(Folder, kind)).Select(f => Path.GetFileName(f)!).Order(StringComparer.Ordinal);

    static Task Verify(HttpContext ctx)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return Task.CompletedTask;
        bool access = user.Accounts.Length > 0;
        return ctx.Response.WriteAsJsonAsync(new
        {
            userName = user.Name,
            hasAccess = access,
            providerAccounts = user.Accounts,
            message = access ? $"{user.Name} may use the compendiums service for {user.Accounts.Length} account(s)"
                             : $"{user.Name} has no provider account for the compendiums service",
        });
    }

    static Task Request(HttpContext ctx)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return Task.CompletedTask;
        var tx = Guid.NewGuid().ToString("N");
        var links = Kinds.ToDictionary(k => k, _ => (New: new List<object>(), Old: new List<object>()));
        string? error = null;
        if (user.Accounts.Length == 0) error = $"{user.Name} has no provider account for the compendiums service";
        else
        {
            var state = States.GetOrAdd(user.Name, _ => new State());
            lock (state)
                foreach (var kind in Kinds)
                    foreach (var name in Files(kind))
                    {
                        var key = kind + "/" + name;
                        if (state.Acked.Contains(key)) continue;
                        if (state.Listed.TryGetValue(key, out var first)) links[kind].Old.Add(Link(first, kind, name));
                        else
                        {
                            state.Listed[key] = tx;
                            links[kind].New.Add(Link(tx, kind, name));
                        }
                    }
        }
        return ctx.Response.WriteAsJsonAsync(new
        {
            transactionId = tx,
            fullFileLinks = links["full"].New,
            deltaFileLinks = links["delta"].New,
            previouslyNotifiedFullFileLinks = links["full"].Old,
            previouslyNotifiedDeltasLinks = links["delta"].Old,
            errorMessage = error,
        });
    }

    static object Link(string tx, string kind, string name)
    {
        var tail = $"{tx}/{kind}/{Uri.EscapeDataString(name)}";
        return new
        {
            relatedTransactionId = tx,
            fileName = name,
            retrieveURI = Base + "retrieveCompendium/" + tail,
            ackURI = Base + "acknowledgeCompendium/" + tail,
        };
    }

    /// <summary>The user's state when the file was listed to this user under this transaction, else null.</summary>
    static State? Listed(User user, string tx, string kind, string name)
    {
        if (States.TryGetValue(user.Name, out var state))
            lock (state)
                if (state.Listed.TryGetValue(kind + "/" + name, out var first) && first == tx) return state;
        return null;
    }

    static Task NotListed(HttpContext ctx, User user, string tx, string kind, string name)
    {
        ctx.Response.StatusCode = 404;
        return ctx.Response.WriteAsJsonAsync(new { errorMessage = $"{kind} file {name} was not listed to {user.Name} in transaction {tx}" });
    }

    static Task Retrieve(HttpContext ctx, string transactionId, string kind, string fileName)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return Task.CompletedTask;
        if (Listed(user, transactionId, kind, fileName) == null) return NotListed(ctx, user, transactionId, kind, fileName);
        ctx.Response.ContentType = "text/plain";
        ctx.Response.Headers.ContentDisposition = $"attachment; filename=\"{fileName}\"";
        return ctx.Response.SendFileAsync(Path.Combine(Folder, kind, fileName));
    }

    static Task Acknowledge(HttpContext ctx, string transactionId, string kind, string fileName)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return Task.CompletedTask;
        var state = Listed(user, transactionId, kind, fileName);
        if (state == null) return NotListed(ctx, user, transactionId, kind, fileName);
        bool first;
        lock (state) first = state.Acked.Add(kind + "/" + fileName);
        return ctx.Response.WriteAsJsonAsync(new
        {
            transactionId,
            fileName,
            acknowledged = true,
            message = first ? $"{kind} file {fileName} acknowledged by {user.Name}; it will be listed no more"
                            : $"{kind} file {fileName} was already acknowledged by {user.Name}",
        });
    }
}
