// An example DVX plug-in. Compile it with the plug-in editor (File > Compile) into the Plugins
// folder, then restart DVX: the plug-in is listed in Settings > Plugins, offers a tip in the
// assistant and writes a line to the encode log.
using System.Reflection;
using DVX;

[assembly: AssemblyVersion("1.0.0.0")]

public class ExamplePluginInformation : DVXPluginInformation
{
    public override string GetDescription()
    {
        return "Shows how a plug-in takes part in DVX.";
    }
}

public class ExamplePlugin : DVXPlugin
{
    public override void OnAssistant(ref bool show, ref string tip)
    {
        show = true;
        tip = "ExamplePlugin says hello. Click Next to go on.";
    }

    public override void OnEncodingEnd()
    {
        Log.Line("ExamplePlugin: the encoding has ended.");
    }
}
