/*
 * Drives the survey form for one equipment of a task. It loads the questionnaire tied to the
 * equipment family from the local SQLite store, pairs each question with a stored or newly built
 * answer, then saves all answers locally and to the server. The constructor queues
 * GetSurveyDataAsync, which first refreshes the Survey, Question and AnswerOption tables from the
 * API when needed and then fills SurveyItems. Saving reads the Answer objects back out of
 * SurveyItems, so edits from the bound controls must land on those same objects.
 */
using MvvmHelpers;
using SQLite;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Xamarin.Forms;
using Erp.Models;

namespace Erp.ViewModels
{
    public class UTEquipmentSurveyViewModel : BaseUTEAuditViewModel
    {
        private bool showNoSurveyMessage;
        /// <summary>
        /// Last loaded questionnaire; its Id is compared on the next load to decide whether the
        /// items are rebuilt.
        /// </summary>
        private Survey survey;
        private Answer[] answers;
        public ObservableRangeCollection<SurveyItem> SurveyItems { get; private set; }

        public ICommand SaveUTESurveyCommand { get; }
        public ICommand GoToFirstStepCommand { get; }
        public ICommand GoToSecondStepCommand { get; }
        public ICommand GoToSecondBisStepCommand { get; }

        #region Constructor
        public UTEquipmentSurveyViewModel(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, EquipmentFamily equipmentFamily, bool isEditModeOn, UserTaskEquipment uTEOriginal) : base()
        {
            SaveUTESurveyCommand = new Command(async () => await SaveUTESurveyAsync());
            GoToFirstStepCommand = new Command(async () => await GoToFirstStepAsync());
            GoToSecondStepCommand = new Command(async () => await GoToSecondStepAsync());
            GoToSecondBisStepCommand = new Command(async () => await GoToSecondBisStepAsync());

            UserTaskEquipment = userTaskEquipment;
            UserTaskEquipmentOriginal = uTEOriginal;
            EquipmentFamily = equipmentFamily;
            EditMode = isEditModeOn;
            TaskIsFinished = userTaskIsFinished;
            Title = "Revisión del equipo " + UserTaskEquipment.EquipoNombre;

            SurveyItems = new ObservableRangeCollection<SurveyItem>();
            SetUpMenu();
            // Deferred so the constructor returns before any await; SurveyItems is created first
            // because the load adds into it.
            Device.BeginInvokeOnMainThread(async () => await GetSurveyDataAsync());
        }
        #endregion

        #region Properties
        /// <summary>
        /// Set true when the equipment has no family, the family has no questionnaire id, or that
        /// questionnaire row is absent locally.
        /// </summary>
        public bool ShowNoSurveyMessage
        {
            get => showNoSurveyMessage;
            set
            {
                if (showNoSurveyMessage == value) return;
                showNoSurveyMessage = value;
                OnPropertyChanged();
            }
        }
        #endregion

        #region Save
        private async Task SaveUTESurveyAsync()
        {
            // A second tap while a save is running is ignored.
            if (IsBusy) return;
            try
            {
                IsBusy = true;
                Answer[] answerList = PrepareSurveyAnswersToSave();
                foreach (Answer answer in answerList)
                {
                    // UpdateAsync returns the number of rows changed; 0 means the answer has no
                    // local row yet, so it is inserted. Every answer is stored locally before the
                    // server is contacted.
                    if (await DbConnection.UpdateAsync(answer) == 0)
                    {
                        await DbConnection.InsertAsync(answer);
                    }
                }
                // The server returns the saved answers, which then overwrite the local rows by
                // primary key.
                Answer[] answers = await DataService.SaveSurveyAsync(answerList);
                await DbConnection.UpdateAllAsync(answers);
                DependencyService.Get<Services.IMessage>().LongAlert("Acta enviada");
            }
            catch (Exception ex)
            {
                // Any failure, local or remote, ends here; local rows written before it stay in
                // place.
                await Application.Current.MainPage.DisplayAlert(
                    "Atención",
                    "No se ha podido guardar en el servidor, " +
                    "se ha añadido a la lista de datos pendientes de envío al servidor.",
                    "Ok");
            }
            finally
            {
                IsBusy = false;
                // Runs after success and failure alike, so every save attempt leaves the form and
                // returns to the task details tabs.
                await PopUntilDestination(typeof(Views.UTDetailsTabbedPage));
            }
        }
        #endregion

        #region PullData/GetData
        /// <summary>
        /// Refreshes the three survey tables in the order Survey, Question, AnswerOption, each only
        /// when CheckIfTableNeedsAPIUpdate asks for it. An exception stops the remaining downloads
        /// and shows a toast without being rethrown, so the caller carries on with whatever is
        /// stored locally.
        /// </summary>
        protected async Task CheckSurveyDataAvailabilityAsync()
        {
            try
            {
                if (CheckIfTableNeedsAPIUpdate(nameof(Survey)))
                {
                    await DataService.GetSurveyDataAsync();
                }
                if (CheckIfTableNeedsAPIUpdate(nameof(Question)))
                {
                    await DataService.GetQuestionDataAsync();
                }
                if (CheckIfTableNeedsAPIUpdate(nameof(AnswerOption)))
                {
                    await DataService.GetAnswerOptionDataAsync();
                }
            }
            catch (Exception ex)
            {
                DependencyService.Get<Services.IMessage>().LongAlert("No se han podido descargar todos los datos de las actas");
            }
        }

        public async Task GetSurveyDataAsync()
        {
            await CheckSurveyDataAvailabilityAsync();

            if (UserTaskEquipment.IdFamiliaTipoEquipo is null)
            {
                this.ShowNoSurveyMessage = true;
                return;
            }

            if (EquipmentFamily.IdCuestionario is null)
            {
                this.ShowNoSurveyMessage = true;
                return;
            }

            this.ShowNoSurveyMessage = false;
            // 0 when nothing has been loaded yet. Items are rebuilt only when the found survey's
            // Id differs, so loading the same questionnaire twice leaves SurveyItems as it is.
            int oldSurveyId = survey != null ? survey.Id : 0;
            await DbConnection.CreateTableAsync<Survey>();
            // FindAsync yields null when no row has this key, which is handled just below.
            survey = await DbConnection.FindAsync<Survey>(EquipmentFamily.IdCuestionario);
            if (survey is null)
            {
                this.ShowNoSurveyMessage = true;
                return;
            }

            if (survey.Id != oldSurveyId)
            {
                Question[] questions = await DbConnection
                .Table<Question>()
                .Where(q => q.IdCuestionario == EquipmentFamily.IdCuestionario)
                .ToArrayAsync();

                List<SurveyItem> surveyItems = new List<SurveyItem>();

                foreach (Question q in questions)
                {
                    Answer a;
                    // Stays empty unless the question is a choice question.
                    AnswerOption[] aO = Enumerable.Empty<AnswerOption>().ToArray();
                    KeyValuePair<int, string> sItem = default;

                    // Types 3 and 7 are those QuestionTemplateSelector shows with RadioTemplate,
                    // so only they need AnswerOption rows.
                    if (q.IdTipoPregunta == 3 || q.IdTipoPregunta == 7)
                    {
                        aO = await DbConnection
                        .Table<AnswerOption>()
                        .Where(answeOpt => answeOpt.IdCuestionarioPreguntas == q.Id)
                        .ToArrayAsync();
                    }

                    // Matched by both question and this task equipment; when several rows match,
                    // the first one is used.
                    Answer[] answerMatch = await DbConnection
                    .Table<Answer>()
                    .Where(answ => answ.IdCuestionarioPreguntas == q.Id && answ.IdTareaEquipo == UserTaskEquipment.Id)
                    .ToArrayAsync();
                    if (answerMatch.Length == 0)
                    {
                        // A new answer is not written here; it reaches the database only when the
                        // survey is saved.
                        a = new Answer()
                        {
                            IdCuestionario = survey.Id,
                            IdUsuario = app.UserID,
                            IdTarea = UserTaskEquipment.IdTarea,
                            IdTareaEquipo = UserTaskEquipment.Id,
                            IdCuestionarioPreguntas = q.Id,
                        };
                        // For an equipment marked Correcto = 1, yes/no/nothing questions (types 5
                        // and 8) start preselected as (1, "Si"); every other case keeps the
                        // default pair (0, null).
                        if (UserTaskEquipment.Correcto == 1)
                        {
                            if (q.IdTipoPregunta == 5 || q.IdTipoPregunta == 8)
                            {
                                sItem = new KeyValuePair<int, string>(1, "Si");
                            }
                        }
                    }
                    else
                    {
                        a = answerMatch[0];
                        if (q.IdTipoPregunta == 5 || q.IdTipoPregunta == 8)
                        {
                            // Takes the YesNoNothing pair whose text equals the stored reply; with
                            // no match FirstOrDefault yields (0, null).
                            sItem = Erp.StaticData.YesNoNothing.List.FirstOrDefault(x => x.Value == a.Respuesta);
                        }
                    }
                    surveyItems.Add(new SurveyItem()
                    {
                        Q = q,
                        A = a,
                        AO = aO,
                        SelectedItem = sItem,
                    });
                }

                // Adds the whole batch with a single Add notification instead of one per item.
                this.SurveyItems.AddRange(surveyItems, System.Collections.Specialized.NotifyCollectionChangedAction.Add);
            }
        }
        #endregion

        #region Get answer list from ui inputs to save
        /// <summary>
        /// Collects the Answer of each item in list order; these are the same objects the form
        /// edits.
        /// </summary>
        private Answer[] PrepareSurveyAnswersToSave()
        {
            List<Answer> list = new List<Answer>();
            foreach (SurveyItem q in this.SurveyItems)
            {
                list.Add(q.A);
            }
            return list.ToArray();
        }        
        #endregion

        #region Events
        private void CallGetSurveyData(object sender)
        {
            // The as-cast leaves UserTaskEquipment null when sender is of another type; the reload
            // then runs on a thread-pool thread through Task.Run.
            UserTaskEquipment = sender as UserTaskEquipment;
            Task.Run(async () => await GetSurveyDataAsync());
        }        
        #endregion
    }
}
