/*
 * Reads, soft-deletes and saves education master records, and each method opens its own
 * ERPEntities context. Each method wraps its outcome in a Result whose IsSuccess, Message, Data
 * and Exception tell the caller what happened. The list and lookup methods copy EducationMasters
 * rows into Education models, and only the list filters to active rows. Deleting never removes a
 * row: it clears IsActive, and only when no active InterviewMasters row refers to the education.
 * Saving either inserts or updates a row, after rejecting a name already used by another active
 * record.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.Common;
using ERP.Dal.Interface;
using ERP.Model;

namespace ERP.Dal.Implemention
{
    /// <summary>
    /// This is the education service.
    /// </summary>
    public class EducationService : IEducationService
    {
        /// <summary>
        /// Gets the active education list.
        /// </summary>
        /// <returns></returns>
        public Result<List<Education>> GetEducationList()
        {
            var _result = new Result<List<Education>>();
            try
            {
                _result.IsSuccess = false;
                using (ERPEntities _db = new ERPEntities())
                {
                    var _EducationList = from _Education in _db.EducationMasters
                                         where _Education.IsActive == true
                                         select new Education
                                         {
                                             EducationID = _Education.EducationID,
                                             EducationName = _Education.EducationName
                                         };

                    // ToList runs the deferred query while the context is still open; enumerating
                    // it after the using block had disposed the context would fail.
                    _result.Data = _EducationList.ToList();
                }
                _result.IsSuccess = true;
            }
            catch (Exception _Ex)
            {
                _result.IsSuccess = false;
                // This catch passes the raw exception text back to the caller, while the other
                // methods report GlobalMsg.ExceptionErrMsg instead.
                _result.Message = _Ex.Message;
                _result.Exception = _Ex;
            }
            return _result;
        }

        /// <summary>
        /// Deletes the education by identifier.
        /// </summary>
        /// <param name="p_EducationId">The p_ education identifier.</param>
        /// <param name="p_UserId">The p_ user identifier.</param>
        /// <returns></returns>
        public Result<bool> DeleteEducationById(Guid p_EducationId, Guid p_UserId)
        {
            var _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (ERPEntities _db = new ERPEntities())
                {
                    // Counts active interviews that still point at this education. Any count above
                    // zero blocks the delete: with two such interviews, _Reference is 2,
                    // ReferenceExistMsg is set, IsSuccess stays false and Data keeps its default
                    // of false.
                    var _Reference = _db.InterviewMasters.Where(e => e.EducationId == p_EducationId && e.IsActive == true).Count();

                    if (_Reference <= 0)
                    {
                        // The lookup does not filter on IsActive, so an education that is already
                        // inactive is found again, re-stamped with the modifier and reported as a
                        // success.
                        var _Education = _db.EducationMasters.Where(d => d.EducationID == p_EducationId).FirstOrDefault();
                        if (_Education != null)
                        {
                            _Education.IsActive = false;
                            _Education.ModifiedDate = System.DateTime.Now;
                            _Education.ModifiedBy = p_UserId;
                            _db.SaveChanges();
                            _result.IsSuccess = true;
                        }
                        else
                        {
                            _result.Message = GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        _result.Message = GlobalMsg.ReferenceExistMsg;
                    }
                }

                // Data mirrors IsSuccess here; on every failure path it keeps the bool default of
                // false.
                if (_result.IsSuccess)
                {
                    _result.Data = true;
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// Gets the education by identifier.
        /// </summary>
        /// <param name="p_EducationId">The p_ education identifier.</param>
        /// <returns></returns>
        public Result<Education> GetEducationById(Guid p_EducationId)
        {
            var _result = new Result<Education>();
            try
            {
                _result.IsSuccess = false;
                using (ERPEntities _db = new ERPEntities())
                {
                    // The lookup does not filter on IsActive, so a soft-deleted education can
                    // still be fetched by its id.
                    var _Education = (from _Education_ in _db.EducationMasters
                                      where _Education_.EducationID == p_EducationId
                                      select new Education
                                      {
                                          EducationID = _Education_.EducationID,
                                          EducationName = _Education_.EducationName
                                      });
                    var _EducationData = _Education.FirstOrDefault();
                    if (_EducationData != null)
                    {
                        _result.IsSuccess = true;
                        _result.Data = _EducationData;
                    }
                    else
                    {
                        _result.Message = GlobalMsg.NoRecordFoundMsg;
                    }

                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// Saves the education.
        /// </summary>
        /// <param name="p_Education">The p_ education.</param>
        /// <param name="p_UserId">The p_ user identifier.</param>
        /// <returns></returns>
        public Result<bool> SaveEducation(Education p_Education, Guid p_UserId)
        {
            var _result = new Result<bool>();
            // This method has no try/catch, so database exceptions reach the caller instead of
            // being folded into the Result.
            using (ERPEntities _db = new ERPEntities())
            {
                // The duplicate check skips the record's own id, so an update that keeps its
                // current name passes. A new record named like an existing active one finds that
                // row and returns AlreadyExistMsg.
                var _Education = _db.EducationMasters.Where(x => x.EducationID != p_Education.EducationID
                                                                     && x.IsActive == true
                                                                     && x.EducationName == p_Education.EducationName).FirstOrDefault();
                if (_Education == null) // check whether the data is exist or not
                {
                    var _Master = new EducationMaster();
                    // An empty Guid marks a new record, which gets a fresh id and creation stamps.
                    // ModifiedBy is left unset on this path.
                    if (p_Education.EducationID == Guid.Empty)
                    {
                        _Master.EducationID = Guid.NewGuid();
                        _Master.IsActive = true;
                        _Master.CreatedDate = System.DateTime.Now;
                        _Master.CreatedBy = p_UserId;
                        _Master.ModifiedDate = System.DateTime.Now;
                    }
                    else
                    {
                        // For an update, the existing row is loaded by id regardless of IsActive
                        // and then changed in place.
                        _Master = _db.EducationMasters.Where(e => e.EducationID == p_Education.EducationID).FirstOrDefault();
                        _Master.ModifiedDate = System.DateTime.Now;
                        _Master.ModifiedBy = p_UserId;
                    }
                    _Master.EducationName = p_Education.EducationName;
                    // Only a new entity is added to the set. On the update path the row was loaded
                    // through this context and is already tracked, so SaveChanges persists the
                    // changes without Add.
                    if (p_Education.EducationID == Guid.Empty)
                    {
                        _db.EducationMasters.Add(_Master);
                    }
                    _db.SaveChanges();
                    _result.IsSuccess = true;
                    // Id returns the saved key as text, which gives the caller the Guid generated
                    // for a newly created record.
                    _result.Id = Convert.ToString(_Master.EducationID);
                    _result.Data = true;
                }
                else
                {
                    _result.IsSuccess = false;
                    _result.Data = false;
                    _result.Message = GlobalMsg.AlreadyExistMsg;
                }
            }
            return _result;
        }
    }
}
