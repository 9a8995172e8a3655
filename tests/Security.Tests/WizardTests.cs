using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Xunit;
using ButtonState = Sage.UK.ZALVADOR.Migration.Wizard.ButtonState;

namespace Security.Tests
{
    /// <summary>
    /// The wizard handler (011) as Migration.Run joins it: with the real plug-in manager over Plugins/.
    /// </summary>
    public class WizardTests
    {
        /// <summary>A plain page with a title, optionally left out of the Back history.</summary>
        private class StepPage : MigrationPage
        {
            public StepPage(string title, bool inHistory = true)
            {
                PageTitle = title;
                IncludeInHistory = inHistory;
            }

            public override IPageContent GetContent() => new SelectCompanyModel { PageName = PageName };
        }

        private class GoTo : IBranchingStrategy
        {
            public GoTo(string page) => NextPage = page;
            public string NextPage { get; }
        }

        private static WizardHandler Wizard(PluginManager plugins, params (Chapters chapter, string key, MigrationPage page, IBranchingStrategy branch)[] pages)
        {
            var handler = new WizardHandler(plugins);
            foreach (var p in pages)
                handler.AddPage(p.chapter, p.page, p.key, p.branch);
            handler.FillPageContainer(new Panel());
            return handler;
        }

        [Fact]
        public void Handler_WithPluginManager_LoadsWelcomeAndThePagesOfEachConverterInPlugins()
        {
            var plugins = new PluginManager();
            var handler = Wizard(plugins);
            handler.SetWizardPage("Welcome");

            Assert.Equal("#WelcomePage_PageTitle#", handler.PageTitle);
            Assert.Equal(handler.GetChapters()[0], handler.CurrentChapter);
            Assert.Equal(ButtonState.Hidden, handler.BackButtonEnabled());

            foreach (var converter in plugins.AvailablePlugins<IConversionPlugin>().ToList())
            {
                var ids = converter.Properties.PluginIdentifier.Split(':');
                plugins.Attach(ids[0], ids[1]);
                handler.LoadPageSet();

                Assert.All(plugins.Converter.PageSet.Keys, key => Assert.IsNotType<NullPage>(handler.GetPage(key)));
                Assert.Same(handler.Contents, plugins.Converter.Contents);
            }
        }

        [Fact]
        public void NextAndBack_FollowTheHistory_SkipPagesLeftOutOfIt_AndDropTheContentReturnedTo()
        {
            var handler = Wizard(new PluginManager(),
                (Chapters.SelectCompany, "A", new StepPage("A"), null),
                (Chapters.Settings, "B", new StepPage("B", inHistory: false), null),
                (Chapters.Migrate, "C", new StepPage("C"), null));
            handler.SetWizardPage("A");

            handler.OnNextClick();
            Assert.Equal("B", handler.PageTitle);
            Assert.Equal("A", handler.Contents.PageContent("A").PageName);
            handler.OnNextClick();
            Assert.Equal("C", handler.PageTitle);
            Assert.Equal(ButtonState.Enabled, handler.BackButtonEnabled());

            handler.OnBackClick();
            Assert.Equal("A", handler.PageTitle);
            Assert.IsType<NullPageModel>(handler.Contents.PageContent("A"));
            Assert.Equal(ButtonState.Hidden, handler.BackButtonEnabled());
        }

        [Fact]
        public void Branch_OverridesTheOrderOfAdding_AndThePagesAfterItChainOnByDefault()
        {
            var handler = Wizard(new PluginManager(),
                (Chapters.SelectCompany, "A", new StepPage("A"), new GoTo("C")),
                (Chapters.Settings, "B", new StepPage("B"), null),
                (Chapters.Mappings, "C", new StepPage("C"), null),
                (Chapters.Migrate, "D", new StepPage("D"), null));
            handler.SetWizardPage("A");

            handler.OnNextClick();
            Assert.Equal("C", handler.PageTitle);
            handler.OnNextClick();
            Assert.Equal("D", handler.PageTitle);
            handler.SetWizardPage("B");
            handler.OnNextClick();
            Assert.Equal("C", handler.PageTitle);
        }

        [Fact]
        public void ConvertersChapterNames_ShowUnderTheWizardsFiveDistinctChapters()
        {
            var chapters = new[]
            {
                (Chapters.BeforeYouStart, 0), (Chapters.Chapter1, 1), (Chapters.SourceData, 1), (Chapters.Chapter2, 2),
                (Chapters.Chapter3, 3), (Chapters.Destination, 3), (Chapters.Chapter4, 4), (Chapters.Start, 4)
            };
            var handler = Wizard(new PluginManager(), chapters.Select((c, i) => (c.Item1, "P" + i, (MigrationPage)new StepPage("P" + i), (IBranchingStrategy)null)).ToArray());
            var titles = handler.GetChapters();

            Assert.Equal(5, titles.Distinct().Count());
            Assert.DoesNotContain(titles, t => t.Contains("#") || t.Contains("ChatperTitle"));
            for (var i = 0; i < chapters.Length; i++)
            {
                handler.SetWizardPage("P" + i);
                Assert.Equal(titles[chapters[i].Item2], handler.CurrentChapter);
            }
        }
    }
}
