using System;
using System.Reflection;
using System.Runtime.InteropServices;
using QuaroBex.FingerReader;

/// <summary>
/// Registers the finger reader library for COM; a failed step is reported as a
/// ComRegistrationException that carries its cause.
/// </summary>
class Program
{
    static void Register(Assembly library)
    {
        try
        {
            new RegistrationServices().RegisterAssembly(library, AssemblyRegistrationFlags.SetCodeBase);
        }
        catch (Exception cause)
        {
            throw new ComRegistrationException("Registering " + library.GetName().Name + " for COM failed.", cause);
        }
    }

    static int Main()
    {
        try
        {
            Register(typeof(ComRegistrationException).Assembly);
            Console.WriteLine("Registered.");
            return 0;
        }
        catch (ComRegistrationException ex)
        {
            Console.WriteLine(ex.Message);
            Console.WriteLine("Inner exception: " + ex.InnerException);
            return 1;
        }
    }
}
