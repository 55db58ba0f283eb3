// Starts the stand-in API server: dotnet run --project stubs/ErpApiServer [-- --port 5080 --data /tmp/erp-api-data.json]
using ErpApiServer;

int port = 5080;
string data = Path.Combine(Path.GetTempPath(), "erp-api-data.json");
for (int i = 0; i + 1 < args.Length; i += 2)
{
    if (args[i] == "--port") port = int.Parse(args[i + 1]);
    if (args[i] == "--data") data = args[i + 1];
}
var server = new ApiServer(Path.GetFullPath(data));
await server.StartAsync(port);
Console.WriteLine($"Erp API stand-in listening on {server.Address}/api/ (data: {Path.GetFullPath(data)}). Ctrl+C stops it.");
await server.WaitForShutdownAsync();
