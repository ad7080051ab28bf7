using System;
using System.Configuration;
using System.Configuration.Internal;
using System.IO;
using System.Reflection;

namespace FacturaElectronica.Tests
{
    /// <summary>
    /// The tests run on a copy of the program's configuration, taken anew for each run; this puts
    /// the copy back as it was after each test.
    /// </summary>
    public sealed class ConfiguracionDePrueba : IDisposable
    {
        private readonly string archivo = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
        private readonly string original;

        /// <summary>
        /// Mono's RefreshSection does nothing: its configuration system keeps the file it read first.
        /// The tests give it the refresh .NET Framework does, so that a saved setting shows in the
        /// next AppSettings read.
        /// </summary>
        static ConfiguracionDePrueba()
        {
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FacturaElectronicaGenerico.exe.config"), AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, true);
            FieldInfo sistema = typeof(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic | BindingFlags.Static);
            IInternalConfigSystem mono = sistema == null ? null : (IInternalConfigSystem)sistema.GetValue(null);
            FieldInfo leida = mono == null ? null : mono.GetType().GetField("cfg", BindingFlags.NonPublic | BindingFlags.Instance);
            if (leida != null)
            {
                sistema.SetValue(null, new SistemaQueRelee(mono, leida));
            }
        }

        public ConfiguracionDePrueba()
        {
            original = File.ReadAllText(archivo);
        }

        public string Texto
        {
            get { return File.ReadAllText(archivo); }
        }

        public string Valor(string clave)
        {
            return ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings[clave].Value;
        }

        public void Dispose()
        {
            File.WriteAllText(archivo, original);
            ConfigurationManager.RefreshSection("appSettings");
        }

        private sealed class SistemaQueRelee : IInternalConfigSystem
        {
            private readonly IInternalConfigSystem mono;
            private readonly FieldInfo leida;

            public SistemaQueRelee(IInternalConfigSystem mono, FieldInfo leida)
            {
                this.mono = mono;
                this.leida = leida;
            }

            public object GetSection(string configKey)
            {
                return mono.GetSection(configKey);
            }

            public void RefreshConfig(string sectionName)
            {
                leida.SetValue(mono, null);
            }

            public bool SupportsUserConfig
            {
                get { return mono.SupportsUserConfig; }
            }
        }
    }
}
