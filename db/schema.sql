-- The tables of the business objects, made from their own schemas (InitializeSchema in 003, 006 and 007):
-- one table per table name, its columns with their types, its key. The view schemas are views in the
-- file's last section; those whose columns no other table holds stand here as tables (README, Database).
-- Edited by hand.
-- Text is citext: SQL Server, which the given SQL is written for, compares text without regard to
-- case, so a filter or key lookup in another case finds the row there and does here too. ADDDATE
-- and CONCURRENCY_ID default as the database the program was written for fills them: an insert
-- never sends ADDDATE and leaves out a concurrency id it has no value for.
CREATE EXTENSION IF NOT EXISTS citext;

CREATE TABLE abs_call_submission_type_author_disclosure_control (
  abs_call_submission_type_author_disclosure_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  question_text citext,
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  question_seq integer,
  answer_required_flag citext,
  allow_comments_flag citext,
  max_character_count bigint,
  allow_multiple_answers_flag citext,
  use_customer_name_for_answer_flag citext,
  disclosure_relationship_code citext,
  answer_type_code citext,
  author_disclosure_answer_code citext,
  default_author_disclosure_answer_code citext,
  PRIMARY KEY (abs_call_submission_type_author_disclosure_control_id)
);
CREATE TABLE abs_call_submission_type_disclosure_question_control (
  abs_call_submission_type_disclosure_question_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  question_seq integer,
  question_text citext,
  coded_answer_flag citext,
  answer_required_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  allow_comments_flag citext,
  active_flag citext,
  max_character_count bigint,
  allow_multiple_answers_flag citext,
  disclosure_question_code citext,
  disclosure_answer_code citext,
  rejection_disclosure_answer_subcode citext,
  answer_type_code citext,
  default_submission_disclosure_answer_code citext,
  PRIMARY KEY (abs_call_submission_type_disclosure_question_control_id)
);
CREATE TABLE abs_call_submission_type_file_type_control (
  abs_call_submission_type_file_type_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  file_type_code citext,
  PRIMARY KEY (abs_call_submission_type_file_type_control_id)
);
CREATE TABLE abs_call_submission_type_instruction (
  abs_call_submission_type_instruction_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  language citext,
  instruction_caption_text citext,
  instruction_text citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  instruction_type_code citext,
  PRIMARY KEY (abs_call_submission_type_instruction_id)
);
CREATE TABLE abs_call_submission_type_keyword (
  abs_call_submission_type_keyword_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  keyword_code citext,
  PRIMARY KEY (abs_call_submission_type_keyword_id)
);
CREATE TABLE abs_call_submission_type_product_link (
  abs_call_submission_type_product_link_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  product_id bigint,
  parent_product citext,
  product_code citext,
  subsystem citext,
  auto_default_to_submission_flag citext,
  priority_seq integer,
  include_subproducts_flag citext,
  copy_to_new_call_submission_type_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (abs_call_submission_type_product_link_id)
);
CREATE TABLE abs_call_submission_type_review_board_member (
  abs_call_submission_type_review_board_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  appointment_date timestamp,
  participation_status_date timestamp,
  chair_flag citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  email_address citext,
  com_committee_member_id bigint,
  source_committee_mast_cust_id citext,
  source_committee_sub_cust_id integer,
  reviewer_role_code citext,
  participation_status_code citext,
  participation_reason_code citext
);
CREATE TABLE abs_call_submission_type_review_board (
  abs_call_submission_type_review_board_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  review_board citext,
  description citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (abs_call_submission_type_review_board_id)
);
CREATE TABLE abs_call_submission_type_review_process_email (
  abs_call_submission_type_review_process_email_id bigint NOT NULL,
  abs_call_submission_type_review_process_id bigint,
  abs_review_process_email_base_id bigint,
  org_id citext,
  org_unit_id citext,
  nts_notification_id bigint,
  notification_email_body citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  staff_or_reviewer_code citext,
  reviewer_role_code citext,
  staff_role_code citext,
  PRIMARY KEY (abs_call_submission_type_review_process_email_id)
);
CREATE TABLE abs_call_submission_type_review_process (
  abs_call_submission_type_review_process_id bigint NOT NULL,
  abs_review_process_base_id bigint,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  review_process_seq integer,
  review_process_event_code citext,
  resulting_external_status_code citext,
  resulting_internal_status_code citext,
  resulting_assignment_status_code citext,
  requires_staff_action_flag citext,
  author_can_edit_flag citext,
  notify_author_flag citext,
  notify_reviewer_flag citext,
  notify_staff_flag citext,
  create_author_cus_activity_flag citext,
  finalist_flag citext,
  accepted_flag citext,
  final_review_completed_flag citext,
  final_decision_flag citext,
  requires_min_reviewers_invited_flag citext,
  requires_min_reviewers_accepted_flag citext,
  requires_min_reviews_completed_flag citext,
  author_nts_notification_id bigint,
  author_notification_email_body citext,
  event_caption_text citext,
  event_explanation_text citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (abs_call_submission_type_review_process_id)
);
CREATE TABLE abs_call_submission_type_reviewer_evaluation_control (
  abs_call_submission_type_reviewer_evaluation_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  reviewer_evaluation_criterion_seq integer,
  reviewer_evaluation_criterion_descr citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  reviewer_eval_criterion_code citext,
  PRIMARY KEY (abs_call_submission_type_reviewer_evaluation_control_id)
);
CREATE TABLE abs_call_submission_type_reviewer (
  abs_call_submission_type_reviewer_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  master_customer_id citext,
  sub_customer_id integer,
  email_address citext,
  appointment_date timestamp,
  participation_status_date timestamp,
  comments citext,
  com_committee_member_id bigint,
  source_committee_mast_cust_id citext,
  source_committee_sub_cust_id integer,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  number_of_assignments integer,
  number_of_open_assignments integer,
  number_of_pending_assignment_invites integer,
  number_of_declined_assignments integer,
  participation_status_code citext,
  reviewer_source_code citext,
  reviewer_role_code citext,
  participation_reason_code citext,
  PRIMARY KEY (abs_call_submission_type_reviewer_id)
);
CREATE TABLE abs_call_submission_type_scoring_control (
  abs_call_submission_type_scoring_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  submission_scoring_criterion_seq integer,
  submission_scoring_criterion_descr citext,
  allow_comments_flag citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  answer_required_flag citext,
  active_flag citext,
  max_character_count bigint,
  allow_multiple_answers_flag citext,
  answer_type_code citext,
  scoring_criterion_code citext,
  scoring_answer_code citext,
  PRIMARY KEY (abs_call_submission_type_scoring_control_id)
);
CREATE TABLE abs_call_submission_type_staff (
  abs_call_submission_type_staff_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  master_customer_id citext,
  sub_customer_id integer,
  active_flag citext,
  administrator_flag citext,
  email_address citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  staff_role_code citext,
  PRIMARY KEY (abs_call_submission_type_staff_id)
);
CREATE TABLE abs_call_submission_type_text_block_control (
  abs_call_submission_type_text_block_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  block_seq integer,
  heading citext,
  max_word_count bigint,
  transfer_to_product_description_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  instruction_caption_text citext,
  instruction_text citext,
  answer_required_flag citext,
  allow_comments_flag citext,
  active_flag citext,
  max_character_count bigint,
  allow_multiple_answer_flag citext,
  block_type_code citext,
  visibility_code citext,
  answer_type_code citext,
  text_block_answer_code citext,
  default_text_block_answer_code citext,
  PRIMARY KEY (abs_call_submission_type_text_block_control_id)
);
CREATE TABLE abs_call_submission_type_topic (
  abs_call_submission_type_topic_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  topic_code citext,
  PRIMARY KEY (abs_call_submission_type_topic_id)
);
CREATE TABLE abs_call_submission_type (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  abs_call_code citext NOT NULL,
  description citext,
  submission_type_start_date timestamp,
  submission_type_end_date timestamp,
  web_submittal_start_date timestamp,
  web_submittal_end_date timestamp,
  final_review_date timestamp,
  announcement_date timestamp,
  default_days_to_review integer,
  default_min_req_reviewers_per_submission integer,
  default_max_reviewer_assignments integer,
  default_max_reviewer_open_assignments integer,
  primary_author_must_be_member_flag citext,
  author_validation_stored_procedure citext,
  max_submissions integer,
  max_finalist_submissions integer,
  max_accepted_submissions integer,
  default_max_submissions_per_author integer,
  default_max_accepted_submissions_per_author integer,
  allow_viewing_by_all_authors_flag citext,
  min_attachments integer,
  max_attachments integer,
  allow_web_attachment_flag citext,
  max_file_size_mb bigint,
  staff_review_stage_flag citext,
  finalist_stage_flag citext,
  req_separate_lead_review_flag citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  allow_submission_requirements_flag citext,
  setup_completed_flag citext,
  allow_submitter_update_after_accept_flag citext,
  allow_rvwrs_to_select_submissions_flag citext,
  use_category_flag citext,
  use_audience_level_of_expertise_flag citext,
  use_length_in_minutes_flag citext,
  use_permission_to_publish_flag citext,
  use_permission_to_record_flag citext,
  use_permission_to_photograph_flag citext,
  use_author_disclosure_questions_flag citext,
  use_submission_disclosure_questions_flag citext,
  use_text_blocks_flag citext,
  use_topics_flag citext,
  use_keywords_flag citext,
  enable_category_for_author_entry_flag citext,
  use_submitter_presenting_flag citext,
  review_type_code citext,
  review_blind_rule_code citext,
  reviewer_approved_for_code citext,
  validate_topic_control_code citext,
  validation_topic_code citext,
  validate_keyword_control_code citext,
  validation_keyword_code citext,
  submission_type_code citext NOT NULL,
  web_submittal_override_code citext,
  contributor_designation_code citext,
  PRIMARY KEY (org_id, org_unit_id, abs_call_code, submission_type_code)
);
CREATE TABLE abs_call (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  abs_call_code citext NOT NULL,
  title citext,
  description citext,
  call_start_date timestamp,
  call_end_date timestamp,
  primary_product_id bigint,
  primary_parent_product citext,
  primary_product_code citext,
  primary_product_subsystem citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  call_type_code citext,
  PRIMARY KEY (org_id, org_unit_id, abs_call_code)
);
CREATE TABLE abs_submission_reviewer (
  abs_submission_reviewer_id bigint NOT NULL,
  abs_submission_id bigint,
  abs_call_submission_type_reviewer_id bigint,
  abs_call_submission_type_review_board_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  assignment_date timestamp,
  assignment_status_date timestamp,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  lead_reviewer_flag citext,
  review_cycle integer,
  review_due_date timestamp,
  review_received_date timestamp,
  comments_from_reviewer citext,
  comments_to_reviewer citext,
  reviewer_average_score numeric(18,4),
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  assignment_status_code citext,
  assignment_status_reason_code citext,
  reviewer_role_code citext,
  PRIMARY KEY (abs_submission_reviewer_id)
);
CREATE TABLE abs_review_process_base (
  abs_review_process_base_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  review_process_seq integer,
  requires_staff_action_flag citext,
  requires_min_reviewers_invited_flag citext,
  notify_author_flag citext,
  author_nts_notification_id bigint,
  notify_reviewer_flag citext,
  notify_staff_flag citext,
  create_author_cus_activity_flag citext,
  event_caption_text citext,
  event_explanation_text citext,
  comments citext,
  finalist_flag citext,
  accepted_flag citext,
  final_review_completed_flag citext,
  final_decision_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  author_notification_email_body citext,
  requires_min_reviewers_accepted_flag citext,
  requires_min_reviews_completed_flag citext,
  author_can_edit_flag citext,
  review_type_code citext,
  staff_review_stage_code citext,
  finalist_stage_code citext,
  req_multiple_reviewers_code citext,
  req_separate_lead_review_code citext,
  review_process_event_code citext,
  resulting_external_status_code citext,
  resulting_internal_status_code citext,
  resulting_assignment_status_code citext,
  PRIMARY KEY (abs_review_process_base_id)
);
CREATE TABLE abs_review_process_email_base (
  abs_review_process_email_base_id bigint NOT NULL,
  abs_review_process_base_id bigint,
  org_id citext,
  org_unit_id citext,
  nts_notification_id bigint,
  notification_email_body citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  staff_or_reviewer_code citext,
  reviewer_role_code citext,
  staff_role_code citext,
  PRIMARY KEY (abs_review_process_email_base_id)
);
CREATE TABLE abs_reviewer_expertise (
  abs_reviewer_expertise_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  comments citext,
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  expertise_code citext,
  expertise_subcode citext,
  expertise_level_code citext,
  PRIMARY KEY (abs_reviewer_expertise_id)
);
CREATE TABLE abs_reviewer_term (
  abs_reviewer_term_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  begin_date timestamp,
  end_date timestamp,
  available_flag citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  reviewer_approved_for_code citext,
  reviewer_appointment_code citext,
  reviewer_role_code citext,
  PRIMARY KEY (abs_reviewer_term_id)
);
CREATE TABLE abs_reviewer (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  comments citext,
  com_committee_member_id bigint,
  source_committee_mast_cust citext,
  source_committee_sub_cust integer,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, master_customer_id, sub_customer_id)
);
CREATE TABLE abs_submission_activity (
  abs_submission_activity_id bigint NOT NULL,
  abs_submission_id bigint,
  review_process_event_date timestamp,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  review_process_seq integer,
  reviewer_mast_cust_id citext,
  reviewer_sub_cust_id integer,
  review_process_event_code citext,
  previous_external_status_code citext,
  new_external_status_code citext,
  previous_internal_status_code citext,
  new_internal_status_code citext,
  new_assignment_status_code citext,
  PRIMARY KEY (abs_submission_activity_id)
);
CREATE TABLE abs_submission_author_disclosure (
  abs_submission_author_disclosure_id bigint NOT NULL,
  abs_submission_author_id bigint,
  cus_disclosure_id bigint,
  related_master_customer_id citext,
  related_sub_customer_id integer,
  related_customer_name citext,
  begin_date timestamp,
  end_date timestamp,
  disclosure_product_descr citext,
  disclosure_verification_date timestamp,
  respondent_user_id citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  abs_call_submission_type_author_disclosure_control_id bigint,
  author_disclosure_answer_text citext,
  author_disclosure_answer_date timestamp,
  disclosure_relationship_code citext,
  author_disclosure_answer_subcode citext,
  author_disclosure_code citext,
  PRIMARY KEY (abs_submission_author_disclosure_id)
);
CREATE TABLE abs_submission_author (
  abs_submission_author_id bigint NOT NULL,
  abs_submission_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  author_sequence integer,
  corresponding_author_flag citext,
  presenting_author_flag citext,
  primary_author_flag citext,
  member_flag citext,
  disclosure_received_flag citext,
  first_name citext,
  middle_name citext,
  last_name citext,
  name_credentials citext,
  formal_salutation citext,
  informal_salutation citext,
  search_name citext,
  label_name citext,
  cus_address_id bigint,
  company_institution_name citext,
  department citext,
  address_1 citext,
  address_2 citext,
  address_3 citext,
  address_4 citext,
  city citext,
  state citext,
  postal_code citext,
  confidential_address_flag citext,
  email_address citext,
  phone citext,
  fax citext,
  can_publish_phone_fax_email_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  author_role_code citext,
  address_type_code citext,
  name_prefix citext,
  name_suffix citext,
  country_code citext,
  PRIMARY KEY (abs_submission_author_id)
);
CREATE TABLE abs_submission_disclosure (
  abs_submission_disclosure_id bigint NOT NULL,
  abs_submission_id bigint,
  abs_call_submission_type_disclosure_question_control_id bigint,
  question_text citext,
  disclosure_answer_text citext,
  disclosure_answer_date timestamp,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  disclosure_answer_subcode citext,
  disclosure_code citext,
  PRIMARY KEY (abs_submission_disclosure_id)
);
CREATE TABLE abs_submission_file (
  abs_submission_file_id bigint NOT NULL,
  abs_submission_id bigint,
  description citext,
  file_name citext,
  file_size_mb bigint,
  upload_date timestamp,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  file_type_code citext,
  PRIMARY KEY (abs_submission_file_id)
);
CREATE TABLE abs_submission_keyword (
  abs_submission_id bigint NOT NULL,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  keyword citext NOT NULL,
  keyword_code citext,
  PRIMARY KEY (abs_submission_id, keyword)
);
CREATE TABLE abs_submission_product_link (
  abs_submission_id bigint NOT NULL,
  product_id bigint NOT NULL,
  parent_product citext,
  product_code citext,
  subsystem citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (abs_submission_id, product_id)
);
CREATE TABLE abs_submission_requirement (
  abs_submission_requirement_id bigint NOT NULL,
  abs_submission_id bigint,
  quantity bigint,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  requirement_code citext,
  requirement_subcode citext,
  PRIMARY KEY (abs_submission_requirement_id)
);
CREATE TABLE abs_submission_reviewer_evaluation (
  abs_submission_reviewer_evaluation_id bigint NOT NULL,
  abs_submission_id bigint,
  abs_submission_reviewer_id bigint,
  reviewer_master_customer_id citext,
  reviewer_sub_customer_id integer,
  abs_call_submission_type_reviewer_evaluation_control_id bigint,
  reviewer_evaluation_criterion_descr citext,
  evaluator_mast_cust_id citext,
  evaluator_sub_cust_id integer,
  review_date timestamp,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  reviewer_eval_criterion_code citext,
  reviewer_eval_score_code citext,
  PRIMARY KEY (abs_submission_reviewer_evaluation_id)
);
CREATE TABLE abs_submission_revision_status (
  revision_id bigint NOT NULL,
  abs_submission_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  moddate timestamp,
  addoper citext,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  current_flag citext,
  admin_flag citext,
  PRIMARY KEY (revision_id)
);
CREATE TABLE abs_submission_scoring (
  abs_submission_scoring_id bigint NOT NULL,
  abs_submission_id bigint,
  abs_submission_reviewer_id bigint,
  abs_call_submission_type_scoring_control_id bigint,
  submission_scoring_criterion_descr citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  scoring_answer_text citext,
  scoring_complete_flag citext,
  scoring_answer_subcode citext,
  scoring_criterion_code citext,
  scoring_code citext,
  PRIMARY KEY (abs_submission_scoring_id)
);
CREATE TABLE abs_submission_topic (
  abs_submission_id bigint NOT NULL,
  primary_topic_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  topic citext NOT NULL,
  topic_code citext,
  PRIMARY KEY (abs_submission_id, topic)
);
CREATE TABLE abs_submission_text_block (
  abs_submission_text_block_id bigint NOT NULL,
  abs_submission_id bigint,
  abs_call_submission_type_text_block_control_id bigint,
  block_seq integer,
  heading citext,
  block_text citext,
  word_count bigint,
  include_in_product_description_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  block_answer_date timestamp,
  comments citext,
  block_type_code citext,
  block_answer_subcode citext,
  text_block_code citext,
  PRIMARY KEY (abs_submission_text_block_id)
);
CREATE TABLE abs_submission (
  abs_submission_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  abs_call_code citext,
  submission_type_code citext,
  abs_related_submission_id bigint,
  submission_date timestamp,
  consider_for_other_type_flag citext,
  accepted_for_product_id bigint,
  accepted_for_parent_product citext,
  accepted_for_product_code citext,
  accepted_for_product_subsystem citext,
  issue_seq bigint,
  supplement_seq bigint,
  issue_date timestamp,
  page_number citext,
  alternate_submission_number citext,
  length_in_minutes integer,
  title citext,
  submission_disclosure_received_flag citext,
  permission_to_record_flag citext,
  permission_to_publish_flag citext,
  permission_to_photograph_flag citext,
  editor_comments citext,
  finalist_flag citext,
  accepted_flag citext,
  min_number_of_required_reviewers integer,
  number_of_accepted_reviewers integer,
  number_of_completed_reviews integer,
  requires_staff_action_flag citext,
  comments citext,
  final_review_completed_flag citext,
  transferred_flag citext,
  final_decision_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  external_status_date timestamp,
  internal_status_date timestamp,
  primary_topic_code citext,
  number_of_invited_reviewers integer,
  submission_average_score numeric(18,4),
  external_status_code citext,
  external_status_reason_code citext,
  accepted_as_submission_type_code citext,
  category_code citext,
  expertise_level_code citext,
  lead_rvwr_recommendation_code citext,
  internal_status_code citext,
  PRIMARY KEY (abs_submission_id)
);
CREATE TABLE far_batch_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  batch citext NOT NULL,
  debit_account citext,
  control_count bigint,
  base_control_amount numeric(18,4),
  actual_control_amount numeric(18,4),
  calculated_count bigint,
  base_calculated_amount numeric(18,4),
  actual_calculated_amount numeric(18,4),
  base_deferred_amount numeric(18,4),
  actual_deferred_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  base_currency_adjustment_amount numeric(18,4),
  merchant_id citext,
  receipt_type_code citext NOT NULL,
  currency_code citext NOT NULL,
  payment_handler_code citext,
  PRIMARY KEY (org_id, org_unit_id, batch, receipt_type_code, currency_code)
);
CREATE TABLE far_batch (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  batch citext NOT NULL,
  batch_date timestamp,
  post_date timestamp,
  cc_settled_flag citext,
  comments citext,
  pos_flag citext,
  pos_state citext,
  pos_postal_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  pos_county citext,
  pos_city citext,
  batch_type_code citext,
  batch_status_code citext,
  editing_operator citext,
  editing_user_group citext,
  pos_warehouse_id citext,
  pos_country_code citext,
  current_editing_operator citext,
  PRIMARY KEY (org_id, org_unit_id, batch)
);
CREATE TABLE far_echeck_req_ans (
  echeck_req_ans_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  batch citext,
  requester citext,
  application citext,
  approved_flag citext,
  receipt_no bigint,
  actual_amount numeric(18,4),
  base_amount numeric(18,4),
  currency_code citext,
  merchant_id citext,
  bank_routing_number citext,
  bank_account_number citext,
  bank_account_type_code citext,
  check_number citext,
  check_type_code citext,
  name citext,
  address_1 citext,
  city citext,
  state citext,
  postal_code citext,
  country_code citext,
  email_address citext,
  phone_number citext,
  birth_date timestamp,
  drivers_license_no citext,
  drivers_license_state_code citext,
  federal_tax_id citext,
  requester_ip_address citext,
  comments citext,
  req_timestamp timestamp,
  ans_timestamp timestamp,
  auth_reference citext,
  response_code citext,
  response_message citext,
  log_message citext,
  error_code citext,
  reject_reason citext,
  settlement_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  payment_handler citext,
  req_status_code citext,
  req_type_code citext,
  PRIMARY KEY (echeck_req_ans_id)
);
CREATE TABLE far_interface_map_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  data_field_name citext NOT NULL,
  field_order bigint,
  fixed_start_position bigint,
  fixed_end_position bigint,
  db_column_name citext,
  grouping_order bigint,
  fixed_value citext,
  db_column_start_position bigint,
  db_column_length bigint,
  add_delimiter_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  all_characters_flag citext,
  setup_code citext NOT NULL,
  fixed_format_alignment_code citext,
  parameter_code citext,
  date_format_code citext,
  numeric_format_code citext,
  field_type_code citext,
  record_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, setup_code, record_type_code, data_field_name)
);
CREATE TABLE far_interface_map_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  setup_name citext,
  valid_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ap_voucher_cr_dr_flag citext,
  setup_code citext NOT NULL,
  split_export_file_flag citext,
  interface_type_code citext,
  file_format_code citext,
  delimiter_code citext,
  enclose_by_code citext,
  master_detail_file_code citext,
  cr_dr_display_code citext,
  PRIMARY KEY (setup_code, org_id, org_unit_id)
);
CREATE TABLE far_receipt_type (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  descr citext,
  web_descr citext,
  web_usage integer,
  display_order integer,
  cc_start_digits citext,
  cc_length citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  credit_card_receipt_flag citext,
  default_for_new_batch_flag citext,
  receipt_type_code citext NOT NULL,
  validate_check_digit_flag citext,
  echeck_receipt_flag citext,
  active_flag citext,
  availability_code citext,
  payment_handler_code citext,
  credit_card_type_code citext,
  PRIMARY KEY (org_id, org_unit_id, receipt_type_code)
);
CREATE TABLE far_receipt (
  receipt_no bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  batch citext,
  currency_code citext,
  application citext,
  master_customer_id citext,
  sub_customer_id integer,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  receipt_date timestamp,
  receipt_status_date timestamp,
  posted_flag citext,
  base_amount numeric(18,4),
  actual_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  receipt_reference citext,
  po_reference citext,
  check_reference citext,
  cc_reference citext,
  cc_expiration_date timestamp,
  cc_name citext,
  cc_address_1 citext,
  cc_city citext,
  cc_state citext,
  cc_postal_code citext,
  cc_country_code citext,
  cc_authorization citext,
  cc_manual_auth_flag citext,
  cc_reject_reason citext,
  cc_batch citext,
  cc_issuer_no integer,
  cc_start_date timestamp,
  cc_settlement_no citext,
  cc_txn_id citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  deferred_cc_auth_exp_date timestamp,
  credit_card_flag citext,
  base_deferred_amount numeric(18,4),
  actual_deferred_amount numeric(18,4),
  base_deposit_amount numeric(18,4),
  actual_deposit_amount numeric(18,4),
  partial_cc_acct_no citext,
  bank_account_number citext,
  bank_routing_number citext,
  original_receipt_no bigint,
  credit_card_billing_descr citext,
  credit_card_phone_billing_descr citext,
  credit_card_url_billing_descr citext,
  credit_card_city_billing_descr citext,
  total_deposit_tax numeric(18,4),
  total_deferred_tax numeric(18,4),
  paypal_transaction_id citext,
  authorization_recycling_end_date timestamp,
  receipt_type_code citext,
  receipt_status_code citext,
  check_type_code citext,
  PRIMARY KEY (receipt_no)
);
CREATE TABLE far_txn_bill_ship_info_vw (
  org_id citext,
  org_unit_id citext,
  batch citext,
  far_txn_no bigint,
  order_no citext,
  order_line_no numeric(18,4),
  invoice_no citext,
  invoice_date timestamp,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  bill_label_name citext,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  ship_label_name citext,
  base_amount numeric(18,4),
  receipt_no bigint,
  txn_date timestamp,
  posted_flag citext,
  txn_type_code citext
);
CREATE TABLE far_txn_detail (
  far_txn_no bigint NOT NULL,
  org_id citext NOT NULL,
  account citext NOT NULL,
  txn_function_code citext NOT NULL,
  order_no citext,
  order_line_no integer,
  company_number citext,
  base_amount numeric(18,4),
  intercompany_gl_txn_no bigint,
  intercompany_gl_xrate numeric(18,4),
  consolidated_gl_txn_no bigint,
  consolidated_gl_xrate numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  intercompany_gl_currency citext,
  consolidated_gl_currency citext,
  PRIMARY KEY (far_txn_no, org_id, account, txn_function_code)
);
CREATE TABLE far_txn_tax (
  far_txn_no bigint NOT NULL,
  ord_sales_tax_id bigint NOT NULL,
  order_no citext,
  order_line_no numeric(18,4),
  txn_date timestamp,
  base_tax_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (far_txn_no, ord_sales_tax_id)
);
CREATE TABLE far_txn (
  far_txn_no bigint NOT NULL,
  order_no citext,
  order_line_no integer,
  product_id bigint,
  subsystem citext,
  batch citext,
  application citext,
  org_id citext,
  org_unit_id citext,
  invoice_no citext,
  invoice_date timestamp,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  receipt_no bigint,
  voucher_no bigint,
  txn_date timestamp,
  actual_currency_code citext,
  actual_amount numeric(18,4),
  base_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  comments citext,
  posted_flag citext,
  gl_txn_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  payment_currency_code citext,
  payment_amount numeric(18,4),
  payment_xrate numeric(18,4),
  product_return_adjustment_flag citext,
  txn_type_code citext,
  PRIMARY KEY (far_txn_no)
);
CREATE TABLE far_unapplied_detail_vw (
  far_txn_no bigint,
  order_no citext,
  txn_date timestamp,
  receipt_no bigint,
  base_amount numeric(18,4),
  actual_amount numeric(18,4),
  transfer_order citext,
  actual_currency_code citext,
  xrate numeric(18,4),
  comments citext,
  txn_type_code citext
);
CREATE TABLE far_voucher (
  voucher_no bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  txn_date timestamp,
  refund_amount numeric(18,4),
  comments citext,
  print_date timestamp,
  credit_card_flag citext,
  cc_authorization citext,
  check_no citext,
  check_date timestamp,
  cus_address_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ap_txn_no bigint,
  actual_refund_amount numeric(18,4),
  currency_code citext,
  xrate numeric(18,4),
  xrate_date timestamp,
  cc_settlement_no citext,
  paypal_flag citext,
  voucher_status_code citext,
  address_type_code citext,
  PRIMARY KEY (voucher_no)
);
CREATE TABLE far670_far_txn_detail (
  far_txn_no bigint NOT NULL,
  org_id citext NOT NULL,
  account citext NOT NULL,
  txn_function_code citext NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  trs_job_id bigint NOT NULL,
  company_number citext,
  base_amount numeric(18,4),
  intercompany_gl_txn_no bigint,
  intercompany_gl_xrate numeric(18,4),
  consolidated_gl_txn_no bigint,
  consolidated_gl_xrate numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  intercompany_gl_currency citext,
  consolidated_gl_currency citext,
  PRIMARY KEY (far_txn_no, org_id, account, txn_function_code, order_no, order_line_no, trs_job_id)
);
CREATE TABLE far670_far_txn (
  far_txn_no bigint NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  trs_job_id bigint NOT NULL,
  product_id bigint,
  subsystem citext,
  batch citext,
  application citext,
  org_id citext,
  org_unit_id citext,
  invoice_no citext,
  invoice_date timestamp,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  receipt_no bigint,
  voucher_no bigint,
  txn_date timestamp,
  actual_currency_code citext,
  actual_amount numeric(18,4),
  base_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  comments citext,
  posted_flag citext,
  gl_txn_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  txn_type_code citext,
  PRIMARY KEY (far_txn_no, order_no, order_line_no, trs_job_id)
);
CREATE TABLE far670_error (
  error_no citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  trs_job_id bigint NOT NULL,
  product_id bigint,
  subsystem citext,
  org_id citext,
  org_unit_id citext,
  invoice_no citext,
  invoice_date timestamp,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (order_no, order_line_no, trs_job_id)
);
CREATE TABLE far700_far_txn (
  trs_job_id bigint NOT NULL,
  far_txn_no bigint NOT NULL,
  gl_txn_no bigint,
  PRIMARY KEY (trs_job_id, far_txn_no)
);
CREATE TABLE far700_exception (
  trs_job_id bigint NOT NULL,
  far_txn_no bigint NOT NULL,
  descr citext,
  PRIMARY KEY (trs_job_id, far_txn_no)
);
CREATE TABLE far610_detail (
  far610_master_id bigint NOT NULL,
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  invoice_no citext,
  invoice_date timestamp,
  due_date timestamp,
  product_id bigint,
  parent_product citext,
  product_code citext,
  subsystem citext,
  description citext,
  po_number citext,
  base_balance_amount numeric(18,4),
  PRIMARY KEY (far610_master_id, order_no, order_line_no)
);
CREATE TABLE far610_master (
  far610_master_id bigint NOT NULL,
  trs_job_id bigint,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  base_balance_amount numeric(18,4),
  base_balance_1 numeric(18,4),
  base_balance_2 numeric(18,4),
  base_balance_3 numeric(18,4),
  base_balance_4 numeric(18,4),
  base_balance_5 numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (far610_master_id)
);
CREATE TABLE adv_advertisement_contact (
  adv_advertisement_contact_id bigint NOT NULL,
  advertisement_id bigint,
  contact_name citext,
  contact_phone citext,
  contact_fax citext,
  contact_email_address citext,
  contact_comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  contact_type_code citext,
  PRIMARY KEY (adv_advertisement_contact_id)
);
CREATE TABLE adv_advertisement_file (
  advertisement_file_id bigint NOT NULL,
  advertisement_id bigint,
  received_date timestamp,
  file_name citext,
  file_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  file_type_code citext,
  PRIMARY KEY (advertisement_file_id)
);
CREATE TABLE adv_advertisement_text (
  advertisement_id bigint NOT NULL,
  advertisement_text citext,
  special_instructions citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (advertisement_id)
);
CREATE TABLE adv_advertisement (
  advertisement_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  customer_ad_key_id citext,
  active_flag citext,
  house_ad_flag citext,
  psa_ad_flag citext,
  advertiser_mast_cust_id citext,
  advertiser_sub_cust_id integer,
  agency_mast_cust_id citext,
  agency_sub_cust_id integer,
  received_date timestamp,
  first_used_date timestamp,
  last_used_date timestamp,
  do_not_dispose_request_date timestamp,
  material_disposal_date timestamp,
  ad_search_keyword citext,
  ad_subject citext,
  ad_caption citext,
  ad_tag_line citext,
  camera_ready_flag citext,
  file_size citext,
  image_size citext,
  dimensions_descr citext,
  fonts citext,
  bleed_instructions citext,
  adv_url citext,
  unit_qty bigint,
  requires_blind_box_flag citext,
  requires_voice_mail_flag citext,
  web_rich_media_descr citext,
  web_animation_cycles citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ad_campaign citext,
  art_received_date timestamp,
  copy_received_date timestamp,
  camera_ready_received_date timestamp,
  digital_file_received_date timestamp,
  descr citext,
  color_key_comments citext,
  advertisement_text citext,
  advertisement_type_code citext,
  ad_category_code citext,
  material_type_code citext,
  pc_mac_code citext,
  application_type_code citext,
  file_type_code citext,
  unit_code citext,
  media_section_code citext,
  color_key_code citext,
  page_orientation_code citext,
  PRIMARY KEY (advertisement_id)
);
CREATE TABLE adv_ad_color_webmedia (
  ad_color_webmedia_code citext NOT NULL,
  descr citext,
  enable_for_print_product_flag citext,
  enable_for_web_product_flag citext,
  enable_for_all_products_flag citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (ad_color_webmedia_code)
);
CREATE TABLE adv_ad_size (
  ad_size_code citext NOT NULL,
  descr citext,
  ad_size_pct numeric(18,4),
  enable_for_print_product_flag citext,
  enable_for_web_product_flag citext,
  enable_for_all_products_flag citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  frequency_credit_qty bigint,
  PRIMARY KEY (ad_size_code)
);
CREATE TABLE adv_ad_type (
  ad_type_code citext NOT NULL,
  descr citext,
  enable_for_print_product_flag citext,
  enable_for_web_product_flag citext,
  enable_for_all_products_flag citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  include_in_display_ad_page_count_flag citext,
  PRIMARY KEY (ad_type_code)
);
CREATE TABLE adv_agency_customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  agency_status_date timestamp,
  override_agency_discount_pct numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_address_id bigint,
  comments citext,
  override_agency_commission_pct numeric(18,4),
  agency_class_code citext,
  agency_status_code citext,
  address_type_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id)
);
CREATE TABLE adv_contract_contact (
  contract_contact_id bigint NOT NULL,
  contract_id bigint,
  contact_name citext,
  contact_phone citext,
  contact_fax citext,
  contact_email_address citext,
  contact_address citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  primary_contact_flag citext,
  contact_type_code citext,
  PRIMARY KEY (contract_contact_id)
);
CREATE TABLE adv_contract_media (
  contract_media_id bigint NOT NULL,
  contract_id bigint NOT NULL,
  media_code citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  media_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (contract_media_id, contract_id, media_code, org_id, org_unit_id)
);
CREATE TABLE adv_contract_sales_rep (
  adv_contract_sales_rep_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  contract_id bigint NOT NULL,
  ord_sales_rep_customer_id bigint NOT NULL,
  sales_rep_mast_cust_id citext,
  sales_rep_sub_cust_id integer,
  begin_date timestamp,
  end_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (adv_contract_sales_rep_id, contract_id, ord_sales_rep_customer_id)
);
CREATE TABLE adv_contract (
  contract_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  po_number citext,
  advertiser_mast_cust_id citext,
  advertiser_sub_cust_id integer,
  bill_mast_cust_id citext,
  bill_sub_cust_id integer,
  agency_mast_cust_id citext,
  agency_sub_cust_id integer,
  override_agency_discount_pct numeric(18,4),
  effective_date timestamp,
  expiration_date timestamp,
  contract_status_date timestamp,
  frequency_commitment numeric(18,4),
  tear_sheet_advertiser_qty numeric(18,4),
  tear_sheet_agency_qty numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  actual_frequency numeric(18,4),
  earned_pages numeric(18,4),
  override_agency_commission_pct numeric(18,4),
  give_agency_discount_flag citext,
  advertiser_commitment_qty numeric(18,4),
  contract_bill_address_id bigint,
  linked_to_contract_id bigint,
  linked_from_contract_id bigint,
  comments citext,
  primary_contract_for_grouped_contracts_flag citext,
  actual_total_grouped_contracts_frequency numeric(18,4),
  contract_class_code citext,
  contract_status_code citext,
  rate_structure citext,
  rate_code citext,
  frequency_rule_code citext,
  web_rate_code citext,
  frequency_status_code citext,
  contract_status_reason_code citext,
  contract_bill_address_type_code citext,
  rate_card_year_code citext,
  PRIMARY KEY (contract_id)
);
CREATE TABLE adv_customer_competitor_ad (
  adv_customer_competitor_ad_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  journal_issue_date timestamp,
  ad_type_size_descr citext,
  premium_position_descr citext,
  ad_page citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  competetor_journal_code citext,
  PRIMARY KEY (adv_customer_competitor_ad_id)
);
CREATE TABLE adv_customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  advertiser_status_date timestamp,
  directory_name citext,
  directory_description citext,
  primary_agency_mast_cust_id citext,
  primary_agency_sub_cust_id integer,
  give_agency_discount_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_address_id bigint,
  comments citext,
  primary_adv_contact_mast_cust_id citext,
  primary_adv_contact_sub_cust_id integer,
  primary_agency_contact_mast_cust_id citext,
  primary_agency_contact_sub_cust_id integer,
  advertiser_class_code citext,
  advertiser_status_code citext,
  address_type_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id)
);
CREATE TABLE adv_media_contact (
  media_contact_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  contact_name citext,
  contact_title citext,
  contact_company citext,
  contact_phone citext,
  contact_fax citext,
  contact_email_address citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  media_code citext,
  contact_type_code citext,
  PRIMARY KEY (media_contact_id)
);
CREATE TABLE adv_media (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  active_flag citext,
  descr citext,
  linked_product_id bigint,
  linked_parent_product citext,
  linked_product_code citext,
  linked_product_subsystem citext,
  available_to_invoice_date timestamp,
  publisher_mast_cust_id citext,
  publisher_sub_cust_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  linked_product_short_name citext,
  requires_contract_flag citext,
  media_code citext NOT NULL,
  auto_add_to_new_contract_flag citext,
  ad_space_close_date timestamp,
  digital_file_due_date timestamp,
  art_due_date timestamp,
  copy_due_date timestamp,
  camera_ready_due_date timestamp,
  pages integer,
  start_page integer,
  adv_pages integer,
  days_before_start_web_ad_material_due integer,
  adv_display_ad_pages integer,
  adv_classified_ad_pages integer,
  internet_media_flag citext,
  classified_ad_units_per_page bigint,
  media_type_code citext,
  media_class_code citext,
  invoice_rule_code citext,
  classified_ad_sale_unit_code citext,
  PRIMARY KEY (org_id, org_unit_id, media_code)
);
CREATE TABLE adv_premium_position (
  premium_position_code citext NOT NULL,
  descr citext,
  enable_for_print_product_flag citext,
  enable_for_web_product_flag citext,
  enable_for_all_products_flag citext,
  active_flag citext,
  max_available_page_pct numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (premium_position_code)
);
CREATE TABLE adv_product (
  product_id bigint NOT NULL,
  requires_contract_flag citext,
  include_in_pg_plan_flag citext,
  include_in_pct_fee_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  restricted_sale_qty bigint,
  restricted_sold_qty bigint,
  restricted_remaining_for_sale_qty bigint,
  use_adv_rate_card_pricing_flag citext,
  report_sort_order bigint,
  pct_fee_flag citext,
  associated_product_type_code citext,
  ad_type_code citext,
  ad_size_code citext,
  ad_color_webmedia_code citext,
  ad_premium_position_code citext,
  invoice_rule_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE adv_schedule_detail_year (
  adv_schedule_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  price numeric(18,4),
  taxable_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  rate_card_year_code citext NOT NULL,
  rate_code citext NOT NULL,
  currency_code citext NOT NULL,
  rate_structure citext NOT NULL,
  PRIMARY KEY (adv_schedule_id, rate_card_year_code, rate_structure, rate_code, currency_code, org_id, org_unit_id)
);
CREATE TABLE adv_schedule (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  adv_schedule_id citext NOT NULL,
  active_flag citext,
  descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  schedule_type_code citext,
  PRIMARY KEY (org_id, org_unit_id, adv_schedule_id)
);
CREATE TABLE adv_competitor_journal (
  description citext,
  active_flag citext,
  comments citext,
  competitor_journal_code citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (competitor_journal_code)
);
CREATE TABLE app_broadcast_comm_detail (
  app_broadcast_comm_detail_seq bigint NOT NULL,
  app_broadcast_comm_id bigint NOT NULL,
  destination_address citext,
  mkt_mail_detail_id bigint,
  number_of_attempts numeric(18,4),
  prospect_id citext,
  master_customer_id integer,
  sub_customer_id integer,
  order_no citext,
  duration numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  communication_type citext,
  delivery_status_code citext,
  error_code citext,
  PRIMARY KEY (app_broadcast_comm_id, app_broadcast_comm_detail_seq)
);
CREATE TABLE app_broadcast_communication (
  app_broadcast_comm_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  source_appl citext,
  total_records bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comment citext,
  PRIMARY KEY (app_broadcast_comm_id)
);
CREATE TABLE app_business_card_setup (
  org_unit_id citext NOT NULL,
  org_id citext,
  message_font citext,
  message_font_size integer,
  message_font_color bigint,
  message_bold_flag citext,
  message_italic_flag citext,
  address_font citext,
  address_font_size integer,
  address_font_color bigint,
  address_bold_flag citext,
  address_italic_flag citext,
  phone_font citext,
  phone_font_size integer,
  phone_font_color bigint,
  phone_bold_flag citext,
  phone_italic_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  include_associates_flag citext,
  include_subsidiaries_flag citext,
  expired_member_flag citext,
  PRIMARY KEY (org_unit_id)
);
CREATE TABLE app_caption_translation (
  english_caption citext NOT NULL,
  translated_caption citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  language citext NOT NULL,
  PRIMARY KEY (english_caption, language)
);
CREATE TABLE app_code_security (
  subsystem citext NOT NULL,
  type citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  user_group citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  code citext NOT NULL,
  PRIMARY KEY (subsystem, type, code, org_id, org_unit_id, user_group)
);
CREATE TABLE app_code (
  type citext NOT NULL,
  descr citext,
  system_flag citext,
  display_order integer,
  screen_restriction citext,
  active_flag citext,
  status_change_date timestamp,
  auto_populate_flag citext,
  available_to_web_flag citext,
  option_1 citext,
  option_2 citext,
  option_3 citext,
  subcode_option_1_reqd_flag citext,
  subcode_option_2_reqd_flag citext,
  subcode_option_3_reqd_flag citext,
  subcode_option_1_caption citext,
  subcode_option_2_caption citext,
  subcode_option_3_caption citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  option_4 citext,
  code citext NOT NULL,
  primary_subcode citext,
  option_5 citext,
  option_6 citext,
  accesspoint_code citext,
  user_instruction citext,
  help_text citext,
  resource_id bigint,
  subsystem citext NOT NULL,
  PRIMARY KEY (subsystem, type, code)
);
CREATE TABLE app_country (
  country_code citext NOT NULL,
  country_descr citext,
  active_flag citext,
  validate_state_flag citext,
  validate_postal_code_flag citext,
  phone_country_code citext,
  phone_format citext,
  eu_country_flag citext,
  vat_prefix citext,
  currency_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  continent_code citext,
  continent_descr citext,
  iso2_country_code citext,
  display_order integer,
  address_interface citext,
  primary_language citext,
  audit_continent_code citext,
  world_bank_region_code citext,
  PRIMARY KEY (country_code)
);
CREATE TABLE app_currency (
  currency_code citext NOT NULL,
  descr citext,
  currency_number citext,
  currency_symbol citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  currency_precision numeric(18,4),
  ccp_currency_code citext,
  PRIMARY KEY (currency_code)
);
CREATE TABLE app_document (
  document_file_name citext NOT NULL,
  description citext,
  company_number citext,
  active_flag citext,
  personalization_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  document_type_code citext,
  PRIMARY KEY (document_file_name)
);
CREATE TABLE app_eft_info (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  routing_number citext,
  bank_name citext,
  bank_account_number citext,
  contact_label_name citext,
  contact_formatted_phone citext,
  contact_email citext,
  begin_date timestamp,
  end_date timestamp,
  ship_label_name citext,
  ship_phone citext,
  ship_address_1 citext,
  ship_address_2 citext,
  ship_address_3 citext,
  ship_address_4 citext,
  ship_city citext,
  ship_state_code citext,
  ship_postal_code citext,
  modem_number citext,
  ship_email citext,
  corporate_name citext,
  tax_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  profile_code citext NOT NULL,
  company_identification citext,
  bank_rejected_pymt_collection_attempts integer,
  max_rejected_pymt_collection_attempts integer NOT NULL,
  receipt_type_code citext,
  company_number citext NOT NULL,
  debit_account citext,
  PRIMARY KEY (max_rejected_pymt_collection_attempts, org_id, org_unit_id, company_number, profile_code)
);
CREATE TABLE app_email_data (
  app_email_data_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  subsystem citext,
  email_from_address citext,
  email_to_address citext,
  email_cc_address citext,
  email_bcc_address citext,
  email_subject citext,
  email_body citext,
  email_sent_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  event_code citext,
  PRIMARY KEY (app_email_data_id)
);
CREATE TABLE app_event_column (
  column_key citext NOT NULL,
  table_name citext,
  column_name citext,
  test_data citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  event_code citext NOT NULL,
  subsystem citext NOT NULL,
  PRIMARY KEY (subsystem, event_code, column_key)
);
CREATE TABLE app_event_control_base (
  subsystem citext NOT NULL,
  description citext,
  send_email_flag citext,
  email_from_address citext,
  email_subject citext,
  email_body citext,
  internal_only_flag citext,
  internal_email_subject citext,
  internal_email_body citext,
  create_activity_flag citext,
  activity_text citext,
  create_contact_tracking_flag citext,
  followup_days integer,
  staff_user_id citext,
  detail_display_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  event_code citext NOT NULL,
  call_topic_code citext,
  PRIMARY KEY (subsystem, event_code)
);
CREATE TABLE app_event_control (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  send_email_flag citext,
  email_from_address citext,
  email_subject citext,
  email_body citext,
  internal_only_flag citext,
  internal_email_subject citext,
  internal_email_body citext,
  create_activity_flag citext,
  activity_text citext,
  create_contact_tracking_flag citext,
  followup_days integer,
  detail_display_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  email_job_submitter_flag citext,
  event_code citext NOT NULL,
  call_topic_code citext,
  subsystem citext NOT NULL,
  staff_user_id citext,
  PRIMARY KEY (org_id, org_unit_id, subsystem, event_code)
);
CREATE TABLE app_event_customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  subsystem citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  event_code citext NOT NULL,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id, subsystem, event_code)
);
CREATE TABLE app_event_detail (
  app_event_detail_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  subsystem citext,
  order_no citext,
  order_line_no integer,
  master_customer_id citext,
  sub_customer_id integer,
  product_id bigint,
  voucher_no bigint,
  cus_address_history_id bigint,
  trs_job_id bigint,
  far_txn_no bigint,
  sub_issue_fulfillment_id bigint,
  mkt_mail_detail_id bigint,
  xbt_booth_request_id bigint,
  cus_comm_history_id bigint,
  processed_flag citext,
  activity_created_flag citext,
  email_created_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  registration_date timestamp,
  ccp_req_ans_id bigint,
  trn_cus_transcript_id bigint,
  event_code citext,
  certification_code citext,
  requirement_id citext,
  PRIMARY KEY (app_event_detail_id)
);
CREATE TABLE app_event_email_address (
  app_event_email_address_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  subsystem citext,
  email_address citext,
  internal_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  event_code citext,
  recipient_type_code citext,
  PRIMARY KEY (app_event_email_address_id)
);
CREATE TABLE app_event_product (
  app_event_email_address_id bigint NOT NULL,
  product_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (app_event_email_address_id, product_id)
);
CREATE TABLE app_gdpr_data_export_history (
  app_gdpr_data_export_history_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id citext,
  date_requested timestamp,
  date_fulfilled timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_gdpr_data_export_history_id)
);
CREATE TABLE app_gdpr_data_inquiry_history (
  app_gdpr_data_inquiry_history_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id citext,
  date_requested timestamp,
  date_fulfilled timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_gdpr_data_inquiry_history_id)
);
CREATE TABLE app_gdpr_data_table (
  app_gdpr_data_table_id citext NOT NULL,
  table_name citext,
  action_code citext,
  include_in_report_flag citext,
  mcid_column_name citext,
  scid_column_name citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_gdpr_data_table_id)
);
CREATE TABLE app_gdpr_data_update_history (
  app_gdpr_data_update_history_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id citext,
  date_requested timestamp,
  date_fulfilled timestamp,
  previous_data citext,
  updated_data citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_gdpr_data_update_history_id)
);
CREATE TABLE app_gdpr_master_consent_opt_in_opt_out (
  app_gdpr_master_consent_opt_in_opt_out_id integer NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  opt_in_opt_out_flag citext,
  opt_in_date timestamp,
  opt_out_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id integer DEFAULT 0,
  data_category citext,
  PRIMARY KEY (app_gdpr_master_consent_opt_in_opt_out_id)
);
CREATE TABLE app_gdpr_master_retention_reference (
  app_gdpr_master_retention_reference_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id citext,
  email_address citext,
  address_1 citext,
  address_2 citext,
  address_3 citext,
  address_4 citext,
  city citext,
  state citext,
  postal_code citext,
  first_name citext,
  last_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_gdpr_master_retention_reference_id)
);
CREATE TABLE app_geo_info (
  zipcode citext NOT NULL,
  city citext NOT NULL,
  state citext,
  latitude citext,
  longitude citext,
  lat_rad citext,
  long_rad citext,
  cosine_latitude citext,
  lat_691 citext,
  long_691div2 citext,
  PRIMARY KEY (zipcode, city)
);
CREATE TABLE app_ims_role (
  ims_role citext NOT NULL,
  description citext,
  active_flag citext,
  display_order integer,
  image_file_name citext,
  alternate_text citext,
  command citext,
  tooltip_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (ims_role)
);
CREATE TABLE app_gdpr_consent_opt_in_opt_out_history (
  app_gdpr_consent_opt_in_opt_out_history_id integer NOT NULL,
  app_gdpr_master_consent_opt_in_opt_out_id integer,
  previous_data citext,
  updated_data citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_gdpr_consent_opt_in_opt_out_history_id)
);
CREATE TABLE app_gdpr_data_columns ();
CREATE TABLE app_interface_parameter (
  org_id citext,
  org_unit_id citext,
  parameter_name citext,
  parameter_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  interface citext,
  encrypted_flag citext
);
CREATE TABLE app_interface_parameter_comments (
  subsystem citext NOT NULL,
  parameter_name citext NOT NULL,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  interface citext NOT NULL,
  PRIMARY KEY (subsystem, interface, parameter_name)
);
CREATE TABLE app_interface_parameter_dtl (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  parameter_name citext NOT NULL,
  parameter_value citext,
  display_sequence citext,
  required_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  interface citext NOT NULL,
  interface_ext citext NOT NULL,
  record_type citext NOT NULL,
  encrypted_flag citext,
  PRIMARY KEY (org_id, org_unit_id, interface, record_type, interface_ext, parameter_name)
);
CREATE TABLE app_interface_parameter_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  interface_ext citext NOT NULL,
  interface citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, interface, interface_ext)
);
CREATE TABLE app_language (
  language citext NOT NULL,
  language_name citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (language)
);
CREATE TABLE app_letter_column (
  view_name citext NOT NULL,
  column_key citext NOT NULL,
  column_name citext,
  test_data citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (view_name, column_key)
);
CREATE TABLE app_message_text (
  subsystem citext NOT NULL,
  message_id bigint NOT NULL,
  language citext NOT NULL,
  message_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (subsystem, message_id, language)
);
CREATE TABLE app_meta_view_column (
  application citext NOT NULL,
  view_name citext NOT NULL,
  column_key citext NOT NULL,
  column_name citext,
  test_data citext,
  display_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  customer_column_key citext,
  customer_column_name citext,
  customer_api_property_name citext,
  api_property_name citext,
  PRIMARY KEY (application, view_name, column_key)
);
CREATE TABLE app_meta_view (
  application citext,
  view_name citext,
  descr citext,
  trs_filter_1_flag citext,
  trs_filter_2_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0
);
CREATE TABLE app_next_number (
  table_name citext NOT NULL,
  column_name citext NOT NULL,
  next_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (table_name, column_name)
);
CREATE TABLE app_org_unit_address (
  org_unit_id citext NOT NULL,
  org_id citext NOT NULL,
  label_name citext,
  address_1 citext,
  address_2 citext,
  address_3 citext,
  address_4 citext,
  city citext,
  state citext,
  postal_code citext,
  phone_1 citext,
  phone_2 citext,
  fax_1 citext,
  fax_2 citext,
  email_1 citext,
  email_2 citext,
  pay_label_name citext,
  pay_address_1 citext,
  pay_address_2 citext,
  pay_address_3 citext,
  pay_address_4 citext,
  pay_city citext,
  pay_state citext,
  pay_postal_code citext,
  pay_phone_1 citext,
  pay_phone_2 citext,
  pay_fax_1 citext,
  pay_fax_2 citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  pay_email_1 citext,
  pay_email_2 citext,
  country_code citext,
  pay_country_code citext,
  PRIMARY KEY (org_id, org_unit_id)
);
CREATE TABLE app_org_unit_adv_prod_defaults (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  print_ad_flag citext,
  web_ad_flag citext,
  default_requires_contract_flag citext,
  default_fulfills_freq_flag citext,
  default_incl_in_pct_fee_flag citext,
  default_elig_for_comm_flag citext,
  default_renewable_flag citext,
  default_incl_in_pg_plan_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  include_in_display_ad_page_count_flag citext,
  default_elig_for_agy_comm_flag citext,
  default_use_adv_rate_card_pricing_flag citext,
  product_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, product_type_code)
);
CREATE TABLE app_org_unit_adv_prod_defaults_base (
  print_ad_flag citext,
  web_ad_flag citext,
  default_requires_contract_flag citext,
  default_fulfills_freq_flag citext,
  default_incl_in_pct_fee_flag citext,
  default_elig_for_comm_flag citext,
  default_renewable_flag citext,
  default_incl_in_pg_plan_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  product_type_code citext NOT NULL,
  default_use_adv_rate_card_pricing_flag citext,
  PRIMARY KEY (product_type_code)
);
CREATE TABLE app_org_unit_broadcast (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  broadcast_email_flag citext,
  broadcast_fax_flag citext,
  broadcast_voice_flag citext,
  broadcast_for_process_flag citext,
  broadcast_for_notify_flag citext,
  broadcast_for_online_flag citext,
  broadcast_user_id citext,
  broadcast_password citext,
  broadcast_billing_code citext,
  fax_cover_sheet citext,
  fax_global_header citext,
  fax_cover_sheet_fields citext,
  fax_cover_sheet_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fax_cover_sheet_code citext,
  PRIMARY KEY (org_id, org_unit_id)
);
CREATE TABLE app_org_unit_sales_commission (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  default_commission_pct numeric(18,4),
  default_agency_commission_pct numeric(18,4),
  net_price_subtracts_coupon_amount_flag citext,
  create_zero_pct_commission_flag citext,
  add_order_creator_as_order_sales_rep_flag citext,
  auto_assign_sales_rep_to_customer_flag citext,
  commission_method_code citext,
  subsystem citext NOT NULL,
  default_commission_pct_rule_code citext,
  order_sales_rep_assign_code citext,
  sales_commission_pymt_rule_code citext,
  agency_commission_pymt_rule_code citext,
  PRIMARY KEY (org_id, org_unit_id, subsystem)
);
CREATE TABLE app_org_unit (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  org_unit_name citext,
  active_flag citext,
  payable_account citext,
  unapplied_receipt_account citext,
  rcpt_transfer_account citext,
  currency_correlation_account citext,
  unearned_income_account citext,
  internal_domestic_ship_via citext,
  internal_foreign_ship_via citext,
  web_domestic_ship_via citext,
  web_foreign_ship_via citext,
  shipping_calculation_code citext,
  gst_number citext,
  closest_warehouse_flag citext,
  use_activity_flag citext,
  use_notification_flag citext,
  image_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  soft_credit_to_solicitor_flag citext,
  recalculate_cost_flag citext,
  direct_inventory_update_flag citext,
  master_customer_id citext,
  sub_customer_id integer,
  default_financial_analysis integer,
  include_footer_flag citext,
  email_footer citext,
  tax_shipping_flag citext,
  default_indiv_credit_limit numeric(18,4),
  default_comp_credit_limit numeric(18,4),
  commit_inventory_flag citext,
  commit_meeting_inventory_flag citext,
  default_advertising_agency_disc_percent numeric(18,4),
  segment_control_flag citext,
  web_segment_control_flag citext,
  soft_credit_to_household_flag citext,
  tax_control citext,
  tax_level_code citext,
  default_bill_me_status_code citext,
  bill_me_purchase_order_required_flag citext,
  default_sub_status_code citext,
  default_msc_status_code citext,
  default_membership_status_code citext,
  default_meeting_status_code citext,
  default_inventory_status_code citext,
  default_fund_raising_status_code citext,
  default_facility_status_code citext,
  default_exhibition_status_code citext,
  default_certification_status_code citext,
  default_advertising_status_code citext,
  grant_hard_credit_code citext,
  grant_soft_credit_code citext,
  non_pledge_credit_code citext,
  pledge_credit_code citext,
  default_ecd_status_code citext,
  member_donation_hard_credit_code citext,
  member_donation_soft_credit_code citext,
  auto_create_matching_gift_pledge_flag citext,
  matching_gift_creation_code citext,
  publisher_statement_end_month integer,
  donor_time_frame_code citext,
  major_donor_threshold_amount numeric(18,4),
  include_soft_credits_in_donor_class_flag citext,
  include_pledges_in_donor_giving_class_flag citext,
  include_planned_giving_in_donor_giving_class_flag citext,
  auto_assign_sales_territory_flag citext,
  address_territory_source_code citext,
  sales_territory_customer_type_code citext,
  sales_calculation_method_code citext,
  net_sales_subtracts_coupon_amount_flag citext,
  default_package_status_code citext,
  sub_audit_personal_question citext,
  default_meeting_limited_seats_threshold integer,
  default_inventory_limited_quantity_threshold integer,
  default_inventory_web_display_out_of_stock_flag citext,
  calculate_discount_for_crt citext,
  calculate_discount_for_mbr citext,
  calculate_discount_for_misc citext,
  calculate_discount_for_mtg citext,
  calculate_discount_for_sub citext,
  calculate_discount_for_trn citext,
  calculate_discount_for_xbt citext,
  calculate_discount_for_adv citext,
  calculate_discount_for_ecd citext,
  calculate_discount_for_fac citext,
  calculate_discount_for_inv citext,
  calculate_discount_for_pck citext,
  default_purchasing_group_bill_ship_code citext,
  organization_website_url citext,
  use_free_shipping_flag citext,
  free_shipping_online_only citext,
  free_shipping_domestic_only citext,
  free_shipping_domestic_ship_via_descr citext,
  free_shipping_foreign_ship_via_descr citext,
  max_years_out_to_create_repeating_meetings integer,
  meeting_generic_calender_image_resource_id bigint,
  eft681_result_wait_days integer,
  PRIMARY KEY (org_id, org_unit_id)
);
CREATE TABLE app_organization (
  org_id citext NOT NULL,
  org_name citext,
  gl_account_length integer,
  gl_close_date timestamp,
  fiscal_year_end integer,
  validate_gl_segment_flag citext,
  report_base_url citext,
  gl_account_separator citext,
  gl_account_mask citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  gl_fixed_account_length citext,
  accounting_method_code citext,
  tax_calc_level_code citext,
  default_credit_terms citext,
  ack_invoice_method_code citext,
  packing_slip_method_code citext,
  currency_code citext,
  default_country_code citext,
  PRIMARY KEY (org_id)
);
CREATE TABLE app_parameter (
  parameter_name citext NOT NULL,
  parameter_value citext,
  description citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  subsystem citext NOT NULL,
  PRIMARY KEY (subsystem, parameter_name)
);
CREATE TABLE app_postal_code (
  postal_code citext NOT NULL,
  city citext NOT NULL,
  state_code citext,
  main_city citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  country_code citext,
  PRIMARY KEY (postal_code, city)
);
CREATE TABLE app_product_question (
  app_question_id bigint,
  product_id bigint,
  question_text citext,
  sort_order bigint,
  answer_required_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  start_date timestamp,
  end_date timestamp,
  allow_multiple_answers_flag citext,
  active_flag citext,
  app_product_question_id bigint NOT NULL,
  app_question_code citext,
  question_category_code citext,
  subsystem citext,
  answer_type_code citext,
  answer_validation_code citext,
  default_answer_subcode citext,
  presentation_code citext,
  rate_structure citext,
  PRIMARY KEY (app_product_question_id)
);
CREATE TABLE app_question_answer (
  app_question_answer_id bigint NOT NULL,
  app_question_id bigint,
  question_response_seq bigint,
  product_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  order_no citext,
  order_line_no numeric(18,4),
  question_text citext,
  answer_text citext,
  answer_date timestamp,
  customer_response_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  answer_subcode citext,
  workflow_id citext,
  unique_id bigint,
  rate_structure citext,
  PRIMARY KEY (app_question_answer_id)
);
CREATE TABLE app_question (
  app_question_id bigint NOT NULL,
  app_question_code citext,
  org_id citext,
  org_unit_id citext,
  question_text citext,
  sort_order bigint,
  start_date timestamp,
  end_date timestamp,
  active_flag citext,
  answer_required_flag citext,
  allow_multiple_answers_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  question_category_code citext,
  answer_type_code citext,
  answer_validation_code citext,
  default_answer_subcode citext,
  subsystem citext,
  presentation_code citext,
  PRIMARY KEY (app_question_id)
);
CREATE TABLE app_quick_help (
  application citext NOT NULL,
  region_name citext NOT NULL,
  language citext NOT NULL,
  region_description citext,
  help_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (application, region_name, language)
);
CREATE TABLE app_resource (
  resource_id citext NOT NULL,
  file_name citext,
  subfolder citext,
  description citext,
  system_flag citext,
  overridable_flag citext,
  user_friendly_name citext,
  tooltip_text citext,
  command citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  fixed_name_flag citext,
  upload_root citext,
  resource_type_code citext,
  image_resize_code citext,
  PRIMARY KEY (resource_id)
);
CREATE TABLE app_schema_def (
  object_name citext NOT NULL,
  object_type citext,
  object_descr citext,
  purpose citext,
  used_by_modules citext,
  custom_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (object_name)
);
CREATE TABLE app_search_directory (
  app_search_directory_id bigint NOT NULL,
  search_term1 citext,
  search_term1_object_type citext,
  search_term2 citext,
  search_term2_object_type citext,
  search_term3 citext,
  search_term3_object_type citext,
  description citext,
  search_result_return_type citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  search_term1_type_code citext,
  search_term2_type_code citext,
  search_term3_type_code citext,
  PRIMARY KEY (app_search_directory_id)
);
CREATE TABLE app_sf_lookup_detail (
  app_sf_lookup_detail_id bigint,
  app_sf_lookup_master_id bigint,
  personify_code citext,
  sf_desc citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  default_flag citext
);
CREATE TABLE app_sf_lookup_master (
  app_sf_lookup_master_id bigint NOT NULL,
  lookup_name citext,
  lookup_desc citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (app_sf_lookup_master_id)
);
CREATE TABLE app_sf_map_meta_view_column (
  application citext NOT NULL,
  model_name citext NOT NULL,
  column_name citext NOT NULL,
  column_caption citext,
  display_order integer,
  available_for_query_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id integer DEFAULT 0,
  default_value citext,
  column_length integer,
  operator_code citext,
  datatype_code citext,
  PRIMARY KEY (application, model_name, column_name)
);
CREATE TABLE app_sf_map_meta_view (
  application citext NOT NULL,
  model_name citext NOT NULL,
  descr citext,
  available_for_query_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id integer DEFAULT 0,
  PRIMARY KEY (application, model_name)
);
CREATE TABLE app_sf_map_object_default (
  app_sf_map_object_default_id bigint NOT NULL,
  app_sf_map_object_id bigint,
  object_field_name citext,
  object_field_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  display_order integer,
  system_flag citext,
  object_location_type_code citext,
  object_field_type_code citext,
  PRIMARY KEY (app_sf_map_object_default_id)
);
CREATE TABLE app_sf_map_object_delete (
  app_sf_map_object_delete_id bigint NOT NULL,
  app_sf_map_object_id bigint,
  object_field_name citext,
  object_field_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  object_location_type_code citext,
  object_action_type_code citext,
  PRIMARY KEY (app_sf_map_object_delete_id)
);
CREATE TABLE app_sf_map_object_field (
  app_sf_map_object_field_id bigint NOT NULL,
  app_sf_map_object_id bigint,
  milerel_field_name citext,
  sf_field_name citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  boolean_opposite_sync_flag citext,
  display_order integer,
  system_flag citext,
  multi_select_flag citext,
  p360_separation_operator citext,
  sfdc_separation_operator citext,
  field_is_boolean citext,
  field_is_code citext,
  app_sf_lookup_master_id bigint,
  field_action_type_code citext,
  PRIMARY KEY (app_sf_map_object_field_id)
);
CREATE TABLE app_sf_map_object (
  app_sf_map_object_id bigint NOT NULL,
  app_sf_map_id bigint,
  personify_object_name citext,
  sf_object_name citext,
  personify_object_filter citext,
  sf_object_filter citext,
  active_flag citext,
  display_order integer,
  comment citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  object_map_name citext,
  personify_match_field citext,
  sf_match_field citext,
  matching_active_flag citext,
  object_relationship_type citext,
  object_relationship_code citext,
  object_reciprocal_code citext,
  object_sync_type_code citext,
  PRIMARY KEY (app_sf_map_object_id)
);
CREATE TABLE app_sf_map (
  app_sf_map_id bigint NOT NULL,
  map_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  last_run_date timestamp,
  active_flag citext,
  mapping_source_type_code citext,
  source_of_truth_code citext,
  PRIMARY KEY (app_sf_map_id)
);
CREATE TABLE app_standard_letter (
  file_name citext,
  letter_descr citext,
  active_flag citext,
  personalized_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  letter_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  org_id citext NOT NULL,
  update_last_used_acs_flag citext,
  letter_type_code citext,
  view_name citext,
  subsystem citext,
  PRIMARY KEY (letter_id, org_id, org_unit_id)
);
CREATE TABLE app_state (
  state_code citext NOT NULL,
  state_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  country_code citext NOT NULL,
  census_region citext,
  census_division citext,
  PRIMARY KEY (country_code, state_code)
);
CREATE TABLE app_subcode (
  subsystem citext NOT NULL,
  type citext NOT NULL,
  screen_restriction citext,
  descr citext,
  active_flag citext,
  status_change_date timestamp,
  option_1 citext,
  option_2 citext,
  option_3 citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  code citext NOT NULL,
  subcode citext NOT NULL,
  accesspoint_code citext,
  available_to_web_flag citext,
  user_instruction citext,
  display_order integer,
  auto_populate_flag citext,
  PRIMARY KEY (subsystem, type, code, subcode)
);
CREATE TABLE app_subsystem (
  subsystem citext NOT NULL,
  subsystem_name citext,
  active_flag citext,
  license_key citext,
  financial_flag citext,
  product_flag citext,
  pay_priority integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sales_comm_enabled_flag citext,
  PRIMARY KEY (subsystem)
);
CREATE TABLE app_type (
  type citext NOT NULL,
  descr citext,
  system_flag citext,
  fixed_codes_flag citext,
  code_length integer,
  screen_restriction citext,
  active_flag citext,
  status_change_date timestamp,
  option_1 citext,
  option_2 citext,
  option_3 citext,
  code_option_1_reqd_flag citext,
  code_option_2_reqd_flag citext,
  code_option_3_reqd_flag citext,
  code_option_1_caption citext,
  code_option_2_caption citext,
  code_option_3_caption citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  option_4 citext,
  code_option_4_reqd_flag citext,
  code_option_4_caption citext,
  option_5 citext,
  code_option_5_reqd_flag citext,
  code_option_5_caption citext,
  option_6 citext,
  code_option_6_reqd_flag citext,
  code_option_6_caption citext,
  primary_code citext,
  allow_image_flag citext,
  subsystem citext NOT NULL,
  image_resize_code citext,
  PRIMARY KEY (subsystem, type)
);
CREATE TABLE arc_purge_application (
  application_name citext NOT NULL,
  application_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (application_name)
);
CREATE TABLE arc_purge_sequence (
  application_name citext NOT NULL,
  table_name citext NOT NULL,
  related_key_column citext NOT NULL,
  table_seq_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (application_name, table_name, related_key_column)
);
CREATE TABLE app_image (
  image_id bigint NOT NULL,
  bitmap_image citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  PRIMARY KEY (image_id)
);
CREATE TABLE app_exchange_rate (
  xrate_date timestamp,
  xrate numeric(18,4),
  end_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  base_currency_code citext,
  currency_code citext
);
CREATE TABLE arc_purge_history (
  application_name citext NOT NULL,
  run_date timestamp NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  archive_runmode_code citext NOT NULL,
  PRIMARY KEY (application_name, run_date, archive_runmode_code)
);
CREATE TABLE awd_nomination_reviewer (
  award_nominee_reviewer_id bigint,
  award_nominee_nomination_id bigint,
  marked_as_read_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id integer DEFAULT 0,
  award_nomination_reviewer_id bigint NOT NULL,
  PRIMARY KEY (award_nomination_reviewer_id)
);
CREATE TABLE awd_nominee_condition (
  org_id citext,
  org_unit_id citext,
  award_nominee_condition_id bigint NOT NULL,
  award_id bigint,
  award_condition_id bigint,
  award_nominee_id bigint,
  validated_flag citext,
  validated_by citext,
  validation_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (award_nominee_condition_id)
);
CREATE TABLE awd_nominee_document (
  org_id citext,
  org_unit_id citext,
  award_nominee_document_id bigint NOT NULL,
  award_id bigint,
  award_document_id bigint,
  award_nominee_id bigint,
  award_nominee_nomination_id bigint,
  url citext,
  actual_file_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  file_uploaded_from_web_flag citext,
  upload_subfolder citext,
  document_type_code citext,
  PRIMARY KEY (award_nominee_document_id)
);
CREATE TABLE awd_nominee_nomination (
  org_id citext,
  org_unit_id citext,
  award_nominee_nomination_id bigint NOT NULL,
  award_nominee_id bigint,
  award_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  nomination_date timestamp,
  first_nomination_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  nomination_fee_order_no citext,
  nomination_fee_order_line_no integer,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  nomination_status_code citext,
  PRIMARY KEY (award_nominee_nomination_id)
);
CREATE TABLE awd_nominee_question (
  org_id citext,
  org_unit_id citext,
  award_nominee_response_id bigint NOT NULL,
  award_id bigint,
  award_nomination_question_id bigint,
  award_nominee_nomination_id bigint,
  response citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sort_order integer,
  response_date timestamp,
  response_subcode citext,
  response_comment citext,
  PRIMARY KEY (award_nominee_response_id)
);
CREATE TABLE awd_nominee_recognition (
  awd_nominee_recognition_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  award_recognition_id bigint,
  award_id bigint,
  award_nominee_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  award_winner_no integer,
  award_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recognition_level_code citext,
  PRIMARY KEY (awd_nominee_recognition_id)
);
CREATE TABLE awd_nominee_reviewer (
  org_id citext,
  org_unit_id citext,
  award_nominee_reviewer_id bigint NOT NULL,
  award_id bigint,
  award_nominee_id bigint,
  award_reviewer_id bigint,
  assigned_date timestamp,
  review_date timestamp,
  score integer,
  average_score numeric(18,4),
  median_score numeric(18,4),
  review_due_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  master_customer_id citext,
  sub_customer_id integer,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  review_status_code citext,
  review_stage_code citext,
  PRIMARY KEY (award_nominee_reviewer_id)
);
CREATE TABLE awd_nominee (
  org_id citext,
  org_unit_id citext,
  award_nominee_id bigint NOT NULL,
  award_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  nominee_status_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  nominee_created_online_flag citext,
  point_of_contact_name citext,
  point_of_contact_phone citext,
  point_of_contact_email_address citext,
  point_of_contact_employer citext,
  total_score bigint,
  average_score numeric(18,4),
  median_score numeric(18,4),
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  nominee_status_code citext,
  PRIMARY KEY (award_nominee_id)
);
CREATE TABLE awd_program_award_review_process (
  awd_program_award_review_process_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  award_id bigint,
  sort_order integer,
  begin_date timestamp,
  end_date timestamp,
  default_days_to_review integer,
  use_scoring_questions_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  review_stage_code citext,
  reviewer_type_code citext,
  reviewer_approved_for_code citext,
  PRIMARY KEY (awd_program_award_review_process_id)
);
CREATE TABLE awd_program_award_scoring_question (
  awd_program_award_scoring_question_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  award_id bigint,
  sort_order integer,
  description citext,
  answer_required_flag citext,
  max_character_count integer,
  allow_multiple_responses_flag citext,
  allow_comments_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  awd_program_award_review_process_id bigint,
  review_stage_code citext,
  question_type_code citext,
  answer_type_code citext,
  answer_validation_code citext,
  default_answer_subcode citext,
  PRIMARY KEY (awd_program_award_scoring_question_id)
);
CREATE TABLE awd_program_condition (
  org_id citext,
  org_unit_id citext,
  award_condition_id bigint NOT NULL,
  award_id bigint,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sort_order integer,
  condition_type_code citext,
  PRIMARY KEY (award_condition_id)
);
CREATE TABLE awd_program_document (
  org_id citext,
  org_unit_id citext,
  award_document_id bigint NOT NULL,
  award_id bigint,
  description citext,
  number_required integer,
  required_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sort_order integer,
  document_type_code citext,
  PRIMARY KEY (award_document_id)
);
CREATE TABLE awd_program_file (
  awd_program_file_id bigint NOT NULL,
  award_id bigint,
  resource_id bigint,
  sort_order integer,
  web_enabled_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (awd_program_file_id)
);
CREATE TABLE awd_program_link (
  awd_program_link_id bigint NOT NULL,
  award_id bigint,
  display_label citext,
  description citext,
  url_path citext,
  web_enabled_flag citext,
  active_flag citext,
  sort_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  url_type citext,
  PRIMARY KEY (awd_program_link_id)
);
CREATE TABLE awd_program_master (
  org_id citext,
  org_unit_id citext,
  awd_program_id bigint NOT NULL,
  awards_program_name citext,
  active_flag citext,
  web_enabled_flag citext,
  web_short_descr citext,
  web_long_descr citext,
  resource_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  awards_program_code citext,
  award_program_type_code citext,
  PRIMARY KEY (awd_program_id)
);
CREATE TABLE awd_program_question (
  org_id citext,
  org_unit_id citext,
  award_question_id bigint NOT NULL,
  award_id bigint,
  sort_order bigint,
  description citext,
  response_required_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  max_character_count integer,
  allow_multiple_responses_flag citext,
  allow_comments_flag citext,
  question_type_code citext,
  answer_type_code citext,
  answer_validation_code citext,
  default_answer_subcode citext,
  PRIMARY KEY (award_question_id)
);
CREATE TABLE awd_program_recognition (
  org_id citext,
  org_unit_id citext,
  award_recognition_id bigint NOT NULL,
  award_id bigint,
  description citext,
  amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  award_qty integer,
  sort_order integer,
  recognition_level_code citext,
  PRIMARY KEY (award_recognition_id)
);
CREATE TABLE awd_program_reviewer (
  org_id citext,
  org_unit_id citext,
  award_reviewer_id bigint NOT NULL,
  award_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  awd_program_award_review_process_id bigint,
  reviewer_status_code citext,
  review_stage_code citext,
  PRIMARY KEY (award_reviewer_id)
);
CREATE TABLE awd_program_sponsor (
  org_id citext,
  org_unit_id citext,
  award_sponsor_id bigint NOT NULL,
  award_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  amount numeric(18,4),
  contact_master_customer_id citext,
  contact_sub_customer_id integer,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (award_sponsor_id)
);
CREATE TABLE awd_program (
  org_id citext,
  org_unit_id citext,
  award_id bigint NOT NULL,
  award_code citext,
  award_name citext,
  award_description citext,
  award_year integer,
  active_flag citext,
  oversight_committee_id citext,
  oversight_committee_sub_id integer,
  staff_contact_id citext,
  nomination_required_flag citext,
  can_self_nominate_flag citext,
  sponsored_award_flag citext,
  nomination_begin_date timestamp,
  nomination_end_date timestamp,
  web_enabled_flag citext,
  web_display_begin_date timestamp,
  web_display_end_date timestamp,
  decision_date timestamp,
  maximum_nominees integer,
  award_comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  awd_program_id bigint,
  award_date timestamp,
  nominee_must_be_member_flag citext,
  interim_decision_date timestamp,
  nominee_validation_stored_procedure citext,
  payment_required_flag citext,
  product_id bigint,
  use_point_of_contact_flag citext,
  nominator_instructions citext,
  nominator_draft_instructions citext,
  reviewer_instructions citext,
  condition_header citext,
  nominee_can_be_previous_winner_flag citext,
  award_category_code citext,
  award_category_subcode citext,
  award_winner_type_code citext,
  PRIMARY KEY (award_id)
);
CREATE TABLE awd_reviewer_scoring (
  awd_reviewer_scoring_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  award_id bigint,
  awd_program_award_scoring_question_id bigint,
  award_nominee_id bigint,
  award_nominee_reviewer_id bigint,
  award_reviewer_id bigint,
  scoring_answer_text citext,
  scoring_answer_subcode citext,
  scoring_answer_date timestamp,
  scoring_comments citext,
  score integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  review_stage_code citext,
  PRIMARY KEY (awd_reviewer_scoring_id)
);
CREATE TABLE bis_dim_state (
  state_key citext NOT NULL,
  country_code citext,
  state_code citext,
  country citext,
  state citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (state_key)
);
CREATE TABLE bis_dashboard_report (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  report_name citext NOT NULL,
  report_path citext,
  report_display_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  persona_code citext NOT NULL,
  PRIMARY KEY (persona_code, org_id, org_unit_id, report_name)
);
CREATE TABLE bis_dim_category (
  category_key bigint NOT NULL,
  category citext,
  category_name citext,
  category_type citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (category_key)
);
CREATE TABLE bis_dim_period (
  period_key bigint NOT NULL,
  year numeric(18,4),
  quarter numeric(18,4),
  month numeric(18,4),
  day numeric(18,4),
  month_short_name citext,
  month_full_name citext,
  quarter_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (period_key)
);
CREATE TABLE bis_dim_subsystem (
  subsystem_key citext NOT NULL,
  subsystem citext,
  subsystem_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (subsystem_key)
);
CREATE TABLE bis_fact_analysis (
  category_key citext NOT NULL,
  period_key citext NOT NULL,
  product_key citext NOT NULL,
  state_key citext NOT NULL,
  subsystem_key citext NOT NULL,
  value citext,
  PRIMARY KEY (category_key, period_key, product_key, state_key, subsystem_key)
);
CREATE TABLE bis_last_customer (
  control_key bigint NOT NULL,
  order_no citext,
  order_date timestamp,
  base_total_amount numeric(18,4),
  parent_product citext,
  product_code citext,
  master_customer_id citext,
  sub_customer_id integer,
  last_first_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (control_key)
);
CREATE TABLE bis_membership_goal (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  level1 citext NOT NULL,
  category_key bigint NOT NULL,
  year_goal_value bigint,
  jan_goal_value bigint,
  feb_goal_value bigint,
  mar_goal_value bigint,
  apr_goal_value bigint,
  may_goal_value bigint,
  jun_goal_value bigint,
  jul_goal_value bigint,
  aug_goal_value bigint,
  sep_goal_value bigint,
  oct_goal_value bigint,
  nov_goal_value bigint,
  dec_goal_value bigint,
  goal_low_range bigint,
  goal_medium_range bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  member_group citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, member_group, level1, category_key)
);
CREATE TABLE bis_product_goal (
  product_id bigint NOT NULL,
  category_key bigint NOT NULL,
  year_goal_value bigint,
  jan_goal_value bigint,
  feb_goal_value bigint,
  mar_goal_value bigint,
  apr_goal_value bigint,
  may_goal_value bigint,
  jun_goal_value bigint,
  jul_goal_value bigint,
  aug_goal_value bigint,
  sep_goal_value bigint,
  oct_goal_value bigint,
  nov_goal_value bigint,
  dec_goal_value bigint,
  goal_low_range bigint,
  goal_medium_range bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id, category_key)
);
CREATE TABLE bis_run_control (
  control_key bigint NOT NULL,
  last_refresh timestamp,
  current_datetime timestamp,
  comments citext,
  next_full_refresh timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  run_status citext,
  full_refresh_interval citext,
  PRIMARY KEY (control_key)
);
CREATE TABLE mrm_parameter (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  report_url citext,
  product_url citext,
  search_url citext,
  directory_url citext,
  default_option_url_1 citext,
  default_option_url_2 citext,
  default_option_url_3 citext,
  committees_url citext,
  activities_url citext,
  contacts_url citext,
  membership_url citext,
  products_url citext,
  meetings_url citext,
  subscription_url citext,
  show_url citext,
  survey_url citext,
  ldap_directory_url citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  message_rule_code citext,
  default_option_code_1 citext,
  default_option_code_2 citext,
  default_option_code_3 citext,
  ldap_server_type_code citext,
  mbr_rule_code citext,
  vip_rule_code citext,
  PRIMARY KEY (org_id, org_unit_id)
);
CREATE TABLE mrm_staff_assignment (
  mrm_staff_assignment_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  calls_assigned integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  call_topic_code citext,
  call_topic_subcode citext,
  staff_user_id citext,
  PRIMARY KEY (mrm_staff_assignment_id)
);
CREATE TABLE crt_cus_activity (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  registration_date timestamp,
  crt_activity_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  application_date timestamp NOT NULL,
  certification_code citext NOT NULL,
  crt_activity_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, certification_code, master_customer_id, sub_customer_id, application_date, crt_activity_code)
);
CREATE TABLE crt_cus_certification_related_doc (
  crt_cus_related_doc_id timestamp NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  application_date timestamp NOT NULL,
  document_file_name citext,
  description citext,
  documentation_upload_date timestamp,
  active_flag citext,
  comments citext,
  related_doc_filepath citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  certification_code citext NOT NULL,
  document_type_code citext,
  file_type_code citext,
  PRIMARY KEY (crt_cus_related_doc_id, org_id, org_unit_id, certification_code, master_customer_id, sub_customer_id, application_date)
);
CREATE TABLE crt_cus_certification (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  registration_date timestamp,
  product_id bigint,
  parent_product citext,
  product_code citext,
  subsystem citext,
  certification_status_date timestamp,
  certification_completion_date timestamp,
  certification_expiration_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  adhoc_committee_flag citext,
  committee_master_cust citext,
  committee_sub_cust integer,
  order_no citext,
  order_line_no integer,
  approved_by citext,
  application_date timestamp NOT NULL,
  certification_id integer,
  orig_certification_id integer,
  certification_number citext,
  process_exp_date timestamp,
  trn_cus_transcript_id bigint,
  process_grace_date timestamp,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  certification_code citext NOT NULL,
  certification_type_code citext,
  certification_status_code citext,
  PRIMARY KEY (org_id, org_unit_id, certification_code, master_customer_id, sub_customer_id, application_date)
);
CREATE TABLE crt_cus_committee (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  registration_date timestamp,
  member_mast_cust citext NOT NULL,
  member_sub_cust integer NOT NULL,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  application_date timestamp NOT NULL,
  certification_code citext NOT NULL,
  position_code citext,
  participation_status_code citext,
  PRIMARY KEY (org_id, org_unit_id, certification_code, master_customer_id, sub_customer_id, application_date, member_mast_cust, member_sub_cust)
);
CREATE TABLE crt_cus_requirement (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  registration_date timestamp,
  requirement_satisfied_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sort_order integer,
  nth_within_option bigint,
  application_date timestamp NOT NULL,
  certification_code citext NOT NULL,
  requirement_id citext NOT NULL,
  requirement_status_code citext,
  PRIMARY KEY (org_id, org_unit_id, certification_code, requirement_id, master_customer_id, sub_customer_id, application_date)
);
CREATE TABLE crt_cus_requirement_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  option_number integer NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  registration_date timestamp,
  product_id bigint,
  parent_product citext,
  product_code citext,
  subsystem citext,
  description citext,
  ce_credits numeric(18,4),
  ce_credit_date timestamp,
  order_no citext,
  order_line_no integer,
  order_date timestamp,
  completed_flag citext,
  completed_date timestamp,
  accepted_flag citext,
  trn_cus_transcript_id bigint,
  upload_batch_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ce_earned numeric(18,4),
  course_code citext,
  exam_code citext,
  program_id citext,
  application_date timestamp NOT NULL,
  add_to_transcript_flag citext,
  certification_code citext NOT NULL,
  requirement_id citext NOT NULL,
  requirement_type_code citext,
  grade_code citext,
  ce_credit_type_code citext,
  course_type_code citext,
  previous_certification citext,
  PRIMARY KEY (org_id, org_unit_id, certification_code, requirement_id, option_number, master_customer_id, sub_customer_id, application_date)
);
CREATE TABLE crt_prerequisite (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  mnths_betwn_last_prerequisite integer,
  mnths_from_last_prerequisite integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  prerequisite_requirement_id citext NOT NULL,
  requirement_id citext NOT NULL,
  certification_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, certification_code, requirement_id, prerequisite_requirement_id)
);
CREATE TABLE crt_requirement_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  option_number integer NOT NULL,
  product_id bigint,
  parent_product citext,
  product_code citext,
  subsystem citext,
  ce_credits numeric(18,4),
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  program_id citext,
  course_code citext,
  exam_code citext,
  certification_code citext NOT NULL,
  requirement_id citext NOT NULL,
  comments citext,
  requirement_type_code citext,
  course_type_code citext,
  ce_credit_type_code citext,
  requirement_met_code citext,
  previous_certification citext,
  pass_grade_code citext,
  PRIMARY KEY (org_id, org_unit_id, certification_code, requirement_id, option_number)
);
CREATE TABLE crt_requirement (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  nth_within_option integer,
  description citext,
  sort_order bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  long_description citext,
  valid_from_date timestamp,
  valid_to_date timestamp,
  requirement_id citext NOT NULL,
  certification_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, certification_code, requirement_id)
);
CREATE TABLE crt_certification (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  effective_date timestamp,
  minimum_gpa numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  completion_option_months integer,
  expiration_option_months integer,
  expiration_cutoff_month_day citext,
  expiration_option_date timestamp,
  create_recert_program_flag citext,
  mark_completion_manually_flag citext,
  product_required_flag citext,
  application_process_flag citext,
  required_parent_product citext,
  required_product_code citext,
  grace_months integer,
  enrollment_expiration_date timestamp,
  update_credentials_flag citext,
  certification_code citext NOT NULL,
  allow_web_registration_flag citext,
  members_only_flag citext,
  web_start_date timestamp,
  web_end_date timestamp,
  small_image_file citext,
  large_image_file citext,
  web_text citext,
  certification_type_code citext,
  customer_type_code citext,
  completion_option_code citext,
  category_code citext,
  expiration_option_code citext,
  recertification_program citext,
  replaces_credential citext,
  credential citext,
  expiration_date_mask citext,
  PRIMARY KEY (org_id, org_unit_id, certification_code)
);
CREATE TABLE com_committee_member (
  com_committee_member_id bigint NOT NULL,
  committee_mast_cust citext,
  committee_sub_cust integer,
  member_mast_cust citext,
  member_sub_cust integer,
  begin_date timestamp,
  end_date timestamp,
  representing_mast_cust citext,
  representing_sub_cust integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  member_address_id bigint,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  position_code citext,
  participation_status_code citext,
  voting_status_code citext,
  position_subcode citext,
  member_address_type_code citext,
  PRIMARY KEY (com_committee_member_id)
);
CREATE TABLE com_nomination (
  com_nomination_id bigint NOT NULL,
  committee_mast_cust citext,
  committee_sub_cust integer,
  member_mast_cust citext,
  member_sub_cust integer,
  term_begin_date timestamp,
  term_end_date timestamp,
  suggested_by_mast_cust citext,
  suggested_by_sub_cust integer,
  suggested_date timestamp,
  nominated_by_mast_cust citext,
  nominated_by_sub_cust integer,
  representing_mast_cust citext,
  representing_sub_cust integer,
  nominated_date timestamp,
  appointed_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  position_code citext,
  position_subcode citext,
  nomination_code citext,
  PRIMARY KEY (com_nomination_id)
);
CREATE TABLE com_committee_struct_dtl (
  committee_mast_cust citext,
  committee_sub_cust integer,
  begin_date timestamp,
  representing_mast_cust citext,
  representing_sub_cust integer,
  no_of_members bigint,
  source_committee_mast_cust citext,
  source_committee_sub_cust integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  com_committee_struct_dtl_id bigint NOT NULL,
  position_code citext,
  term_code citext,
  voting_status_code citext,
  source_position_code citext,
  position_subcode citext,
  source_position_subcode citext,
  PRIMARY KEY (com_committee_struct_dtl_id)
);
CREATE TABLE com_committee_struct_mast (
  committee_mast_cust citext NOT NULL,
  committee_sub_cust integer NOT NULL,
  begin_date timestamp NOT NULL,
  end_date timestamp,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (committee_mast_cust, committee_sub_cust, begin_date)
);
CREATE TABLE ccp_bin_range (
  ccp_bin_range_id bigint NOT NULL,
  lower_limit citext,
  higher_limit citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  bin_range_code citext,
  PRIMARY KEY (ccp_bin_range_id)
);
CREATE TABLE ccp_level2_info (
  customer_reference_id citext,
  tax_amount numeric(18,4),
  receipt_no bigint NOT NULL,
  freight_amount numeric(18,4),
  discount_amount numeric(18,4),
  duty_amount numeric(18,4),
  order_no citext,
  order_date timestamp,
  ship_postal_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ccp_req_ans_id bigint NOT NULL,
  card_acceptor_tax_id citext,
  PRIMARY KEY (ccp_req_ans_id, receipt_no)
);
CREATE TABLE ccp_merchant_old ();
CREATE TABLE ccp_pccharge_txn (
  pcc_txn_id citext NOT NULL,
  settled_flag citext,
  ticket citext,
  ddate timestamp,
  time citext,
  station citext,
  processor citext,
  tid citext,
  card citext,
  issuer citext,
  member citext,
  expdate citext,
  action integer,
  manual integer,
  retaci citext,
  respcode citext,
  downgrade citext,
  transdate citext,
  transtime citext,
  encryptedcard citext,
  periodicpayment integer,
  batchnumber bigint,
  itemnumber bigint,
  cvv2_resp citext,
  amount numeric(18,4),
  ref citext,
  zip citext,
  street citext,
  result citext,
  auth citext,
  result_ref citext,
  result_add citext,
  response citext,
  cidnumber citext,
  taxamount numeric(18,4),
  post_amount numeric(18,4),
  total_auth numeric(18,4),
  ind citext,
  tranid citext,
  valcode citext,
  msi citext,
  ret citext,
  pem citext,
  trans_indicator integer,
  reqaci citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  PRIMARY KEY (pcc_txn_id)
);
CREATE TABLE ccp_req_ans (
  ccp_req_ans_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  requester citext,
  master_customer_id citext,
  sub_customer_id integer,
  address_1 citext,
  postal_code citext,
  batch citext,
  receipt_no bigint,
  voucher_no bigint,
  cc_acct_no citext,
  cc_exp_date timestamp,
  currency_code citext,
  actual_amount numeric(18,4),
  base_amount numeric(18,4),
  merchant_id citext,
  application citext,
  comments citext,
  req_timestamp timestamp,
  ans_timestamp timestamp,
  req_status_date timestamp,
  log_message citext,
  reject_reason citext,
  cc_authorization citext,
  auth_reference citext,
  settlement_no bigint,
  icv_file_moved_flag citext,
  pcc_txn_id citext,
  item_number bigint,
  confirmation_no citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  deferred_cc_auth_exp_date timestamp,
  approved_flag citext,
  original_auth_reference citext,
  req_type_code citext,
  req_status_code citext,
  cc_name citext,
  city citext,
  state citext,
  country_code citext,
  country_descr citext,
  first_name citext,
  last_name citext,
  home_phone citext,
  email_address citext,
  customer_ip_address citext,
  partial_cc_acct_no citext,
  payment_handler citext,
  cc_start_date timestamp,
  cc_issuer_no integer,
  avs_result citext,
  cvv_result citext,
  error_code citext,
  request_token citext,
  original_request_token citext,
  original_req_type_code citext,
  processor_response_code citext,
  processor_response_message citext,
  response_code citext,
  response_message citext,
  zip_result citext,
  original_receipt_no bigint,
  session_id citext,
  cus_credit_card_profile_id bigint,
  credit_card_billing_descr citext,
  credit_card_phone_billing_descr citext,
  credit_card_url_billing_descr citext,
  credit_card_city_billing_descr citext,
  original_actual_amount numeric(18,4),
  card_type_code citext,
  new_cc_acct_no citext,
  new_cc_exp_date timestamp,
  new_request_token citext,
  new_card_type_code citext,
  prepaid_card_flag citext,
  affluence_indicator_code citext,
  cardholder_type_code citext,
  source_country_code citext,
  paypal_token citext,
  paypal_payor_id citext,
  paypal_transaction_id citext,
  pos_flag citext,
  pos_terminal_id citext,
  PRIMARY KEY (ccp_req_ans_id)
);
CREATE TABLE cus_ap_vendor (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  vendor_no citext,
  vendor_site_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id)
);
CREATE TABLE cus_abs_staff_role (
  cus_abs_role_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  administrator_flag citext,
  begin_date timestamp,
  end_date timestamp,
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  default_abs_call_code citext,
  default_abs_submission_type_code citext,
  staff_role_code citext,
  default_submission_type_code citext,
  PRIMARY KEY (cus_abs_role_id)
);
CREATE TABLE cus_activity (
  cus_activity_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  order_no citext,
  order_line_no integer,
  activity_date timestamp,
  activity_text citext,
  address_label citext,
  person_contacted citext,
  resolved_flag citext,
  reference_mast_cust citext,
  reference_sub_cust integer,
  followup_date timestamp,
  followup_action_date timestamp,
  parent_activity_id bigint,
  email_header citext,
  email_file citext,
  comments citext,
  market_code citext,
  list_code citext,
  prospect_id citext,
  detail_display_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  employer_mast_cust citext,
  employer_sub_cust integer,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  parent_product citext,
  product_code citext,
  base_total_amount numeric(18,4),
  private_contact_flag citext,
  order_qty bigint,
  letter_id citext,
  key_code citext,
  com_committee_member_id bigint,
  committee_term_begin_date timestamp,
  committee_term_end_date timestamp,
  representing_mast_cust citext,
  representing_sub_cust integer,
  resolved_date timestamp,
  cus_activity_msg_id integer,
  plan_id citext,
  abs_submission_id bigint,
  nts_sent_message_unique_id citext,
  outlook_activity_id citext,
  outlook_conversation_id citext,
  fnd_prospect_moves_plan_id bigint,
  fnd_prospect_moves_plan_task_name citext,
  fnd_appeal_activity_id bigint,
  resolution citext,
  on_behalf_mast_cust citext,
  on_behalf_sub_cust integer,
  mkt800_email_message_code citext,
  mkt800_std_letter_file_name citext,
  list_segment citext,
  call_type_code citext,
  call_topic_code citext,
  call_topic_subcode citext,
  customer_class_code citext,
  customer_status_code citext,
  rate_structure citext,
  rate_code citext,
  activity_code citext,
  activity_subcode citext,
  committee_position_code citext,
  committee_position_subcode citext,
  staff_user_id citext,
  subsystem citext,
  author_role_code citext,
  campaign citext,
  fund citext,
  appeal citext,
  appeal_activity_code citext,
  PRIMARY KEY (cus_activity_id)
);
CREATE TABLE cus_activity_outlook_msg (
  cus_activity_msg_id bigint NOT NULL,
  cus_activity_msg_type citext,
  message_creation_time timestamp,
  message_subject citext,
  message_sender citext,
  message_file_name citext,
  message_file citext,
  attachment_flag citext,
  message_type citext,
  PRIMARY KEY (cus_activity_msg_id)
);
CREATE TABLE cus_activity_product (
  cus_activity_id bigint NOT NULL,
  product_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (cus_activity_id, product_id)
);
CREATE TABLE cus_activity_subject (
  cus_activity_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_activity_subject_id bigint NOT NULL,
  call_topic_code citext,
  call_topic_subcode citext,
  PRIMARY KEY (cus_activity_subject_id)
);
CREATE TABLE cus_activity_text (
  cus_activity_id bigint NOT NULL,
  activity_text citext,
  PRIMARY KEY (cus_activity_id)
);
CREATE TABLE cus_address_detail_structure (
  record_type citext NOT NULL,
  field_name citext NOT NULL,
  caption citext,
  line_no integer,
  position integer,
  delimiter citext,
  prefix citext,
  screen_flag citext,
  label_flag citext,
  required_flag citext,
  max_length integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (record_type, field_name)
);
CREATE TABLE cus_address_history (
  cus_address_history_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  cus_address_id bigint,
  new_address_1 citext,
  new_address_2 citext,
  new_address_3 citext,
  new_address_4 citext,
  new_city citext,
  new_state citext,
  new_postal_code citext,
  new_mail_stop citext,
  new_country_code citext,
  new_country_descr citext,
  new_county citext,
  new_address_label citext,
  new_label_name citext,
  new_company_name citext,
  new_attention_line citext,
  new_personal_line citext,
  new_job_title citext,
  old_address_1 citext,
  old_address_2 citext,
  old_address_3 citext,
  old_address_4 citext,
  old_city citext,
  old_state citext,
  old_postal_code citext,
  old_mail_stop citext,
  old_country_code citext,
  old_country_descr citext,
  old_county citext,
  old_address_label citext,
  old_label_name citext,
  old_company_name citext,
  old_attention_line citext,
  old_pesonal_line citext,
  old_job_title citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  address_type_code citext,
  new_address_type_code citext,
  new_address_status_code citext,
  old_address_type_code citext,
  old_address_status_code citext,
  PRIMARY KEY (cus_address_history_id)
);
CREATE TABLE cus_address_structure (
  country_code citext NOT NULL,
  field_name citext NOT NULL,
  active_flag citext,
  caption citext,
  line_no integer,
  position integer,
  delimiter citext,
  screen_flag citext,
  label_flag citext,
  required_flag citext,
  max_length integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (country_code, field_name)
);
CREATE TABLE cus_address (
  cus_address_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  address_1 citext,
  address_2 citext,
  address_3 citext,
  address_4 citext,
  city citext,
  state citext,
  postal_code citext,
  country_descr citext,
  county citext,
  formatted_address citext,
  one_time_use_flag citext,
  postal_carrier_route citext,
  postal_delivery_point citext,
  congressional_district citext,
  school_district citext,
  commission_district citext,
  ward_district citext,
  assembly_district citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  validated_by citext,
  validated_date timestamp,
  fips_county_number citext,
  us_lot_code citext,
  us_lot_sequence citext,
  us_lot_hex citext,
  is_default_country_code_flag citext,
  latitude numeric(18,4),
  longitude numeric(18,4),
  dpv_footnote_code citext,
  dpv_vacant_flag citext,
  dpv_mail_can_be_delivered_flag citext,
  formatted_city_state_postal citext,
  sfdc_formatted_address citext,
  address_status_code citext,
  postal_override_code citext,
  postal_error_code citext,
  country_code citext,
  rdi citext,
  dpv_status_code citext,
  dpv_cmra_code citext,
  PRIMARY KEY (cus_address_id)
);
CREATE TABLE cus_alert (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  alert_message citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id)
);
CREATE TABLE cus_alias (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  cus_alias_seq integer NOT NULL,
  search_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  alias_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, cus_alias_seq)
);
CREATE TABLE cus_audit_default (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  qualification_date timestamp,
  qualification_batch citext,
  responder_name citext,
  personal_info citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  industry_date timestamp,
  company_size_date timestamp,
  job_title_date timestamp,
  job_function_date timestamp,
  sic_code_date timestamp,
  qualification_method_code citext,
  qualification_source_code citext,
  industry_code citext,
  company_size_code citext,
  job_title_code citext,
  job_function_code citext,
  sic_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id)
);
CREATE TABLE cus_audit_history (
  cus_audit_history_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  audit_date timestamp,
  change_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  change_code citext,
  change_subcode citext,
  PRIMARY KEY (cus_audit_history_id)
);
CREATE TABLE cus_audit_setup (
  table_name citext NOT NULL,
  column_name citext NOT NULL,
  audit_this_column citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (table_name, column_name)
);
CREATE TABLE cus_balance_info (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  total_balance numeric(18,4),
  current_balance numeric(18,4),
  transactions_lifetime numeric(18,4),
  transactions_fytd numeric(18,4),
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  moddate timestamp,
  proforma_balance numeric(18,4),
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id)
);
CREATE TABLE cus_basis_history (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  start_date timestamp NOT NULL,
  org_id citext NOT NULL,
  end_date timestamp,
  basis_date timestamp,
  basis_value numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  basis_category_code citext NOT NULL,
  basis_type_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, basis_category_code, start_date, org_id)
);
CREATE TABLE cus_biography (
  cus_biography_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  biography_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (cus_biography_id)
);
CREATE TABLE cus_ce (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  date_granted timestamp,
  ce_credits numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ce_program citext NOT NULL,
  related_event citext NOT NULL,
  ce_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, ce_program, related_event, org_id)
);
CREATE TABLE cus_crm360_score_multiplier (
  cus_crm360_score_multiplier_id citext NOT NULL,
  meeting_txn numeric(18,4),
  inv_product_txn numeric(18,4),
  gift_txn numeric(18,4),
  pledge_txn numeric(18,4),
  subscription_txn numeric(18,4),
  exhibit_txn numeric(18,4),
  advertising_txn numeric(18,4),
  other_txn numeric(18,4),
  sponsorship_txn numeric(18,4),
  committee numeric(18,4),
  membership numeric(18,4),
  abs_authored numeric(18,4),
  abs_reviewed numeric(18,4),
  vol_job_assignment numeric(18,4),
  awd_nominee numeric(18,4),
  awd_nomination_submitted numeric(18,4),
  awd_reviewed numeric(18,4),
  membership_dues numeric(18,4),
  social_community numeric(18,4),
  social_community_contributor numeric(18,4),
  social_influencer numeric(18,4),
  certification numeric(18,4),
  meeting_txn_descr citext,
  inv_product_txn_descr citext,
  gift_txn_descr citext,
  pledge_txn_descr citext,
  subscription_txn_descr citext,
  exhibit_txn_descr citext,
  advertising_txn_descr citext,
  other_txn_descr citext,
  sponsorship_txn_descr citext,
  committee_descr citext,
  membership_descr citext,
  abs_authored_descr citext,
  abs_reviewed_descr citext,
  vol_job_assignment_descr citext,
  awd_nominee_descr citext,
  awd_nomination_submitted_descr citext,
  awd_reviewed_descr citext,
  membership_dues_descr citext,
  social_community_descr citext,
  social_community_contributor_descr citext,
  social_influencer_descr citext,
  certification_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  mtg_attendance numeric(18,4),
  mtg_attendance_descr citext,
  PRIMARY KEY (cus_crm360_score_multiplier_id)
);
CREATE TABLE cus_certification (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  certification_date timestamp NOT NULL,
  org_id citext NOT NULL,
  recorded_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  certification_code citext NOT NULL,
  board_type_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, certification_code, certification_date, org_id)
);
CREATE TABLE cus_chapter_history (
  cus_chapter_history_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  old_postal_code citext,
  new_postal_code citext,
  old_primary_search_group citext,
  new_primary_search_group citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (cus_chapter_history_id)
);
CREATE TABLE cus_comment (
  cus_comment_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comment_type_code citext,
  addoper citext,
  PRIMARY KEY (cus_comment_id)
);
CREATE TABLE cus_comm_emergency_contact (
  cus_communication_emergency_contact_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  priority integer,
  phone_number citext,
  emergency_contact_name citext,
  emergency_contact_relationship citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  phone_type_code citext,
  PRIMARY KEY (cus_communication_emergency_contact_id)
);
CREATE TABLE cus_comm_history (
  cus_comm_history_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  new_phone_country_code citext,
  new_phone_area_code citext,
  new_phone_number citext,
  new_phone_extension citext,
  new_formatted_phone_address citext,
  new_primary_flag citext,
  new_active_flag citext,
  new_comments citext,
  new_publish_flag citext,
  new_country_code citext,
  old_phone_country_code citext,
  old_phone_area_code citext,
  old_phone_number citext,
  old_phone_extension citext,
  old_formatted_phone_address citext,
  old_primary_flag citext,
  old_active_flag citext,
  old_comments citext,
  old_publish_flag citext,
  old_country_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  new_do_not_call_flag citext,
  old_do_not_call_flag citext,
  new_do_not_call_date timestamp,
  old_do_not_call_date timestamp,
  comm_type_code citext,
  comm_location_code citext,
  old_location_code citext,
  PRIMARY KEY (cus_comm_history_id)
);
CREATE TABLE cus_communication (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  primary_flag citext,
  active_flag citext,
  formatted_phone_address citext,
  phone_country_code citext,
  phone_area_code citext,
  phone_number citext,
  phone_extension citext,
  comments citext,
  search_phone_address citext,
  country_code citext,
  publish_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  do_not_call_flag citext,
  do_not_call_date timestamp,
  use_for_digital_subscription_flag citext,
  web_mobile_directory_flag citext,
  comm_type_code citext NOT NULL,
  comm_location_code citext NOT NULL,
  PRIMARY KEY (master_customer_id, sub_customer_id, comm_type_code, comm_location_code)
);
CREATE TABLE cus_constituent_role (
  cus_constituent_role_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  primary_flag citext,
  begin_date timestamp,
  end_date timestamp,
  active_flag citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  display_order integer,
  constituent_role_code citext,
  PRIMARY KEY (cus_constituent_role_id)
);
CREATE TABLE cus_coupon (
  org_id citext,
  org_unit_id citext,
  coupon_id bigint NOT NULL,
  coupon_code citext,
  master_customer_id citext,
  sub_customer_id integer,
  original_order_no citext,
  original_order_line_no numeric(18,4),
  target_order_no citext,
  target_order_line_no numeric(18,4),
  status_date timestamp,
  expiration_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  status_code citext,
  PRIMARY KEY (coupon_id)
);
CREATE TABLE cus_credit_card_profile (
  cus_credit_card_profile_id bigint NOT NULL,
  profile_reference citext,
  profile_date timestamp,
  master_customer_id citext,
  sub_customer_id integer,
  merchant_id citext,
  cc_reference citext,
  cc_expiration_date timestamp,
  cc_name citext,
  cc_address_1 citext,
  cc_city citext,
  cc_state citext,
  cc_postal_code citext,
  cc_start_date timestamp,
  cc_issuer_no numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  partial_cc_acct_no citext,
  profile_reference_type citext,
  card_type_code citext,
  prepaid_card_flag citext,
  affluence_indicator_code citext,
  cardholder_type_code citext,
  source_country_code citext,
  payment_handler citext,
  cc_country_code citext,
  PRIMARY KEY (cus_credit_card_profile_id)
);
CREATE TABLE cus_credit_card (
  master_customer_id citext,
  sub_customer_id integer,
  org_id citext,
  org_unit_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_credit_card_id bigint NOT NULL,
  cus_credit_card_profile_id bigint,
  receipt_type_code citext,
  PRIMARY KEY (cus_credit_card_id)
);
CREATE TABLE cus_credit_info (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  credit_limit numeric(18,4),
  credit_comments citext,
  po_required_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  credit_terms_code citext,
  credit_status_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id)
);
CREATE TABLE cus_current_membership_info (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  bill_master_customer_id citext NOT NULL,
  bill_sub_customer_id integer NOT NULL,
  label_name citext,
  bill_label_name citext,
  mbr_group_descr citext,
  order_date timestamp,
  batch citext,
  national_order_no citext,
  national_order_line_no integer,
  national_level1 citext,
  national_level2 citext,
  national_level3 citext,
  national_descr citext,
  national_product_id bigint,
  invoice_no citext,
  invoice_date timestamp,
  cycle_begin_date timestamp,
  cycle_end_date timestamp,
  grace_date timestamp,
  national_since_date timestamp,
  chapter_order_no citext,
  chapter_order_line_no integer,
  chapter_level1 citext,
  chapter_level2 citext,
  chapter_level3 citext,
  chapter_descr citext,
  chapter2_order_no citext,
  chapter2_order_line_no integer,
  chapter2_level1 citext,
  chapter2_level2 citext,
  chapter2_level3 citext,
  chapter2_descr citext,
  section_order_no citext,
  section_order_line_no integer,
  section_level1 citext,
  section_level2 citext,
  section_level3 citext,
  section_descr citext,
  section2_order_no citext,
  section2_order_line_no integer,
  section2_level1 citext,
  section2_level2 citext,
  section2_level3 citext,
  section2_descr citext,
  associate_flag citext,
  corp_order_no citext,
  corp_order_line_no integer,
  corp_master_cust citext,
  corp_sub_cust integer,
  corp_national_level1 citext,
  corp_national_level2 citext,
  corp_national_level3 citext,
  corp_national_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  national_orig_order_no citext,
  national_orig_order_line_no integer,
  member_group citext,
  national_rate_structure citext,
  national_rate_code citext,
  fulfill_status_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id)
);
CREATE TABLE cus_demographic (
  cus_demographic_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  user_d1 timestamp,
  user_d2 timestamp,
  user_n1 bigint,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  demographic_code citext,
  demographic_subcode citext,
  PRIMARY KEY (cus_demographic_id)
);
CREATE TABLE cus_directory (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  directory_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_customer_id, sub_customer_id)
);
CREATE TABLE cus_disclosure (
  cus_disclosure_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  related_master_customer_id citext,
  related_sub_customer_id integer,
  related_customer_name citext,
  begin_date timestamp,
  end_date timestamp,
  disclosure_product_descr citext,
  include_ended_disclosure_flag citext,
  original_disclosure_date timestamp,
  last_disclosure_verification_date timestamp,
  respondent_user_id citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  disclosure_relationship_code citext,
  PRIMARY KEY (cus_disclosure_id)
);
CREATE TABLE cus_dup_cust_group_detail (
  dup_cust_group_id bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  PRIMARY KEY (dup_cust_group_id, master_customer_id, sub_customer_id)
);
CREATE TABLE cus_dup_match_function_dtl (
  match_seq integer NOT NULL,
  table_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  match_length numeric(18,4),
  match_function citext NOT NULL,
  column_name citext,
  PRIMARY KEY (match_function, match_seq)
);
CREATE TABLE cus_dup_match_function (
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  match_function citext NOT NULL,
  application citext,
  PRIMARY KEY (match_function)
);
CREATE TABLE cus_dup_merge_column (
  table_name citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  merge_fail_action_code citext,
  mast_cust_column citext NOT NULL,
  sub_cust_column citext NOT NULL,
  PRIMARY KEY (table_name, mast_cust_column, sub_cust_column)
);
CREATE TABLE cus_dup_merge_table (
  table_name citext NOT NULL,
  merge_order integer,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (table_name)
);
CREATE TABLE cus_education (
  cus_education_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  institution citext,
  institution_name citext,
  begin_date timestamp,
  end_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  prog_degree_code citext,
  prog_type_code citext,
  PRIMARY KEY (cus_education_id)
);
CREATE TABLE cus_facility (
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  contact_mast_cust citext,
  contact_sub_cust integer,
  conference_rooms integer,
  hotel_rooms integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  internal_scheduling_flag citext,
  effective_begin_date timestamp,
  effective_end_date timestamp,
  active_flag citext,
  rental_facility_flag citext,
  facility_type_code citext,
  PRIMARY KEY (facility_mast_cust, facility_sub_cust)
);
CREATE TABLE cus_facility_hotel_room_type (
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  descr citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  hotel_room_type citext NOT NULL,
  PRIMARY KEY (facility_mast_cust, facility_sub_cust, hotel_room_type)
);
CREATE TABLE cus_fnd_matching_gift_plan (
  cus_fnd_matching_gift_plan_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  begin_date timestamp,
  end_date timestamp,
  per_gift_match_up_to_amount numeric(18,4),
  per_gift_matching_pct numeric(18,4),
  plan_limit_amount numeric(18,4),
  fund citext,
  appeal citext,
  campaign citext,
  acknowledgement_name citext,
  in_tribute_to_descr citext,
  in_tribute_to_mast_cust citext,
  in_tribute_to_sub_cust integer,
  comments citext,
  total_matched_donations_qty bigint,
  total_gift_matched_amount numeric(18,4),
  total_donation_amount numeric(18,4),
  fnd720_last_update_date timestamp,
  plan_limit_reached_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  matching_gift_plan_type_code citext,
  tribute_type_code citext,
  PRIMARY KEY (cus_fnd_matching_gift_plan_id)
);
CREATE TABLE cus_gdpr_activity (
  cus_gdpr_activity_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id citext,
  comments citext,
  resolved_date timestamp,
  resolved_flag citext,
  resolved_by citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  last_first_name citext,
  gdpr_activity_code citext,
  PRIMARY KEY (cus_gdpr_activity_id)
);
CREATE TABLE cus_hh_member (
  cus_hh_member_id bigint NOT NULL,
  cus_household_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  begin_date timestamp,
  end_date timestamp,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  household_role_code citext,
  PRIMARY KEY (cus_hh_member_id)
);
CREATE TABLE cus_hh_system_activity_vw (
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id citext,
  cus_household_id citext NOT NULL,
  cus_activity_id citext NOT NULL,
  last_first_name citext,
  activity_date timestamp,
  activity_text citext,
  ship_to_flag citext,
  bill_to_flag citext,
  cus_activity_msg_id integer,
  nts_sent_message_unique_id citext,
  mkt800_email_message_code citext,
  key_code citext,
  activity_code citext,
  activity_subcode citext,
  subsystem citext,
  PRIMARY KEY (cus_activity_id, cus_household_id)
);
CREATE TABLE cus_household (
  cus_household_id citext NOT NULL,
  household_name citext,
  household_status_date timestamp,
  master_customer_id citext,
  sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  address_id bigint,
  household_class_code citext,
  household_status_code citext,
  PRIMARY KEY (cus_household_id)
);
CREATE TABLE cus_eft_info (
  cus_eft_info_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  account_descr citext,
  routing_number citext,
  bank_name citext,
  bank_account_number citext,
  begin_date timestamp,
  end_date timestamp,
  prenote_date timestamp,
  active_flag citext,
  bank_account_status_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  account_type_code citext,
  prenote_status_code citext,
  bank_account_status_code citext,
  PRIMARY KEY (cus_eft_info_id)
);
CREATE TABLE cus_mtg_agenda (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id numeric(18,4) NOT NULL,
  appointment_id numeric(18,4) NOT NULL,
  appointment_start_date_time timestamp,
  appointment_end_date_time timestamp,
  appointment_title citext,
  appointment_description citext,
  meeting_product_id numeric(18,4),
  meeting_product_code citext,
  meeting_parent_product_code citext,
  session_product_id numeric(18,4),
  session_product_code citext,
  session_parent_product_code citext,
  speaker_name citext,
  session_track_code citext,
  session_type_code citext,
  session_location citext,
  session_fee numeric(18,4),
  available_to_orders_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  appointment_type_code citext,
  PRIMARY KEY (appointment_id, org_id, org_unit_id, master_customer_id, sub_customer_id)
);
CREATE TABLE cus_opt_in (
  cus_opt_in_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  org_id citext,
  org_unit_id citext,
  product_id bigint,
  option_descr citext,
  opted_in_flag citext,
  opted_in_date timestamp,
  opt_in_expiration_date timestamp,
  opted_out_date timestamp,
  preferred_communication_seq bigint,
  preferred_address_id bigint,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  preferred_communication_method_code citext,
  preferred_address_type_code citext,
  option_type_code citext,
  opt_out_reason_code citext,
  communication_choice_code citext,
  email_fax_use_code citext,
  address_use_code citext,
  option_short_name citext,
  option_short_subname citext,
  PRIMARY KEY (cus_opt_in_id)
);
CREATE TABLE cus_phone_structure (
  country_code citext NOT NULL,
  field_name citext NOT NULL,
  prefix citext,
  suffix citext,
  max_length integer,
  format citext,
  available_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  min_length integer,
  PRIMARY KEY (country_code, field_name)
);
CREATE TABLE cus_postal_map (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  postal_code citext NOT NULL,
  primary_search_group citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  country_code citext NOT NULL,
  PRIMARY KEY (master_customer_id, sub_customer_id, country_code, postal_code, primary_search_group)
);
CREATE TABLE cus_potential_oneclick_duplicate (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  dup_master_customer_id citext NOT NULL,
  dup_sub_customer_id integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_customer_id, sub_customer_id, dup_master_customer_id, dup_sub_customer_id)
);
CREATE TABLE cus_product (
  cus_product_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  product_brand_name citext,
  directory_description citext,
  default_to_shows_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  default_to_adv_flag citext,
  product_category_code citext,
  product_category_subcode citext,
  PRIMARY KEY (cus_product_id)
);
CREATE TABLE cus_related_doc (
  cus_related_doc_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  related_doc_descr citext,
  related_doc_path citext,
  related_doc_date timestamp,
  related_doc_year integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  related_doc_code citext,
  related_doc_subcode citext,
  PRIMARY KEY (cus_related_doc_id)
);
CREATE TABLE cus_relationship_code (
  relationship_type citext NOT NULL,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  display_order integer,
  relationship_code citext NOT NULL,
  reciprocal_code citext NOT NULL,
  include_in_hierarchical_tree_flag citext,
  relationship_code_is_parent_code_flag citext,
  relationship_code_descr citext,
  reciprocal_code_descr citext,
  PRIMARY KEY (relationship_type, relationship_code, reciprocal_code)
);
CREATE TABLE cus_relationship_type (
  relationship_type citext NOT NULL,
  display_order integer,
  hierarchical_flag citext,
  employment_flag citext,
  for_record_type citext,
  active_flag citext,
  descr citext,
  system_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_sphere_of_influence_flag citext,
  PRIMARY KEY (relationship_type)
);
CREATE TABLE cus_relationship (
  cus_relationship_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  related_master_customer_id citext,
  related_sub_customer_id integer,
  related_name citext,
  reciprocal_id bigint,
  begin_date timestamp,
  end_date timestamp,
  primary_employer_flag citext,
  full_time_flag citext,
  supervisor_name citext,
  primary_contact_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  active_flag citext,
  job_function_code citext,
  relationship_code citext,
  relationship_type citext,
  reciprocal_code citext,
  PRIMARY KEY (cus_relationship_id)
);
CREATE TABLE cus_sales_assignment (
  cus_sales_assignment_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  subsystem citext,
  sfa_sales_rep_subsystem_id bigint,
  active_flag citext,
  begin_date timestamp,
  end_date timestamp,
  comments citext,
  sfa_sales_territory_mapping_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sales_territory citext,
  sfa_sales_territory_sales_rep_id bigint,
  map_to_address_flag citext,
  map_to_customer_class_flag citext,
  map_to_customer_demographic_flag citext,
  sales_assignment_type_code citext,
  PRIMARY KEY (cus_sales_assignment_id)
);
CREATE TABLE cus_salutation (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  salutation citext,
  default_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  salutation_type_code citext NOT NULL,
  PRIMARY KEY (master_customer_id, sub_customer_id, salutation_type_code)
);
CREATE TABLE cus_score_info (
  master_customer_id citext,
  sub_customer_id citext,
  meeting_score_lifetime numeric(18,4),
  meeting_score_fytd numeric(18,4),
  inv_product_score_lifetime numeric(18,4),
  inv_product_score_fytd numeric(18,4),
  gift_score_lifetime numeric(18,4),
  gift_score_fytd numeric(18,4),
  pledge_score_lifetime numeric(18,4),
  pledge_score_fytd numeric(18,4),
  subscriptions_score_lifetime numeric(18,4),
  subscriptions_score_fytd numeric(18,4),
  exhibits_score_lifetime numeric(18,4),
  exhibits_score_fytd numeric(18,4),
  advertising_score_lifetime numeric(18,4),
  advertising_score_fytd numeric(18,4),
  othertransactions_score_lifetime numeric(18,4),
  othertransactions_score_fytd numeric(18,4),
  sponsorships_score_lifetime numeric(18,4),
  sponsorships_score_fytd numeric(18,4),
  committee_score_lifetime numeric(18,4),
  committee_score_fytd numeric(18,4),
  membership_score_lifetime numeric(18,4),
  membership_score_fytd numeric(18,4),
  abs_authored_score_lifetime numeric(18,4),
  abs_authored_score_fytd numeric(18,4),
  abs_reviewed_score_lifetime numeric(18,4),
  abs_reviewed_score_fytd numeric(18,4),
  vol_job_assignment_score_lifetime numeric(18,4),
  vol_job_assignment_score_fytd numeric(18,4),
  awd_nominee_score_lifetime numeric(18,4),
  awd_nominee_score_fytd numeric(18,4),
  awd_nomination_submitted_score_lifetime numeric(18,4),
  awd_nomination_submitted_score_fytd numeric(18,4),
  awd_reviewed_score_lifetime numeric(18,4),
  awd_reviewed_score_fytd numeric(18,4),
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  moddate timestamp,
  membership_dues_score_lifetime numeric(18,4),
  membership_dues_score_fytd numeric(18,4),
  social_community_score_fytd numeric(18,4),
  social_community_contributor_score_fytd numeric(18,4),
  social_influencer_score_fytd numeric(18,4),
  certification_score_lifetime numeric(18,4),
  certification_score_fytd numeric(18,4),
  social_community_score_lifetime numeric(18,4),
  social_community_contributor_score_lifetime numeric(18,4),
  social_influencer_score_lifetime numeric(18,4),
  total_involvement_lifetime numeric(18,4),
  total_involvement_fytd numeric(18,4),
  total_transaction_lifetime numeric(18,4),
  total_transaction_fytd numeric(18,4),
  total_social_lifetime numeric(18,4),
  total_social_fytd numeric(18,4),
  total_score_lifetime numeric(18,4),
  total_score_fytd numeric(18,4),
  cus_score_info_id integer NOT NULL,
  mtg_attendance_score_fytd numeric(18,4),
  mtg_attendance_score_lifetime numeric(18,4),
  PRIMARY KEY (cus_score_info_id)
);
CREATE TABLE cus_score_rollup_info (
  master_customer_id citext,
  sub_customer_id integer,
  meeting_score_lifetime numeric(18,4),
  meeting_score_fytd numeric(18,4),
  inv_product_score_lifetime numeric(18,4),
  inv_product_score_fytd numeric(18,4),
  gift_score_lifetime numeric(18,4),
  gift_score_fytd numeric(18,4),
  pledge_score_lifetime numeric(18,4),
  pledge_score_fytd numeric(18,4),
  subscriptions_score_lifetime numeric(18,4),
  subscriptions_score_fytd numeric(18,4),
  exhibits_score_lifetime numeric(18,4),
  exhibits_score_fytd numeric(18,4),
  advertising_score_lifetime numeric(18,4),
  advertising_score_fytd numeric(18,4),
  othertransactions_score_lifetime numeric(18,4),
  othertransactions_score_fytd numeric(18,4),
  sponsorships_score_lifetime numeric(18,4),
  sponsorships_score_fytd numeric(18,4),
  committee_score_lifetime numeric(18,4),
  committee_score_fytd numeric(18,4),
  membership_score_lifetime numeric(18,4),
  membership_score_fytd numeric(18,4),
  abs_authored_score_lifetime numeric(18,4),
  abs_authored_score_fytd numeric(18,4),
  abs_reviewed_score_lifetime numeric(18,4),
  abs_reviewed_score_fytd numeric(18,4),
  vol_job_assignment_score_lifetime numeric(18,4),
  vol_job_assignment_score_fytd numeric(18,4),
  awd_nominee_score_lifetime numeric(18,4),
  awd_nominee_score_fytd numeric(18,4),
  awd_nomination_submitted_score_lifetime numeric(18,4),
  awd_nomination_submitted_score_fytd numeric(18,4),
  awd_reviewed_score_lifetime numeric(18,4),
  awd_reviewed_score_fytd numeric(18,4),
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  moddate timestamp,
  membership_dues_score_lifetime numeric(18,4),
  membership_dues_score_fytd numeric(18,4),
  certification_score_lifetime numeric(18,4),
  certification_score_fytd numeric(18,4),
  social_community_score_lifetime numeric(18,4),
  social_community_score_fytd numeric(18,4),
  social_community_contributor_score_lifetime numeric(18,4),
  social_community_contributor_score_fytd numeric(18,4),
  social_influencer_score_lifetime numeric(18,4),
  social_influencer_score_fytd numeric(18,4),
  total_involvement_lifetime numeric(18,4),
  total_involvement_fytd numeric(18,4),
  total_transaction_lifetime numeric(18,4),
  total_transaction_fytd numeric(18,4),
  total_social_lifetime numeric(18,4),
  total_social_fytd numeric(18,4),
  total_score_lifetime numeric(18,4),
  total_score_fytd numeric(18,4),
  cus_score_rollup_info_id integer NOT NULL,
  mtg_attendance_score_fytd numeric(18,4),
  mtg_attendance_score_lifetime numeric(18,4),
  PRIMARY KEY (cus_score_rollup_info_id)
);
CREATE TABLE cus_segment_control (
  cus_segment_control_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  user_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  segment_qualifier1 citext,
  segment_qualifier2 citext,
  segment_control_flag citext,
  web_segment_control_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  read_only_flag citext,
  can_add_member_flag citext,
  can_remove_member_flag citext,
  can_place_order_flag citext,
  can_edit_segment_owner_flag citext,
  begin_date timestamp,
  end_date timestamp,
  can_assign_group_mgr_flag citext,
  segment_rule_code citext,
  PRIMARY KEY (cus_segment_control_id)
);
CREATE TABLE cus_segment_member (
  cus_segment_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  segment_qualifier1 citext,
  segment_qualifier2 citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_unit_id citext,
  org_id citext,
  segment_link_id1 citext,
  segment_link_id2 citext,
  segment_rule_code citext,
  PRIMARY KEY (cus_segment_id)
);
CREATE TABLE cus_social_score (
  cus_social_score_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id citext,
  social_score numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  social_score_descr citext,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  social_score_type_code citext,
  social_score_type_subcode citext,
  PRIMARY KEY (cus_social_score_id)
);
CREATE TABLE cus_special_need (
  master_customer_id citext,
  sub_customer_id integer,
  subsystem citext,
  descr citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  need_code citext,
  need_type_code citext
);
CREATE TABLE cus_specialty (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  recorded_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_specialty_code citext NOT NULL,
  specialty_status_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, cus_specialty_code)
);
CREATE TABLE cus_state_chapter_map_detail (
  state_code citext NOT NULL,
  mapped_chapter_code citext NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  country_code citext NOT NULL,
  PRIMARY KEY (country_code, state_code, mapped_chapter_code)
);
CREATE TABLE cus_state_chapter_map (
  state_code citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  country_code citext NOT NULL,
  PRIMARY KEY (country_code, state_code)
);
CREATE TABLE cus_tax_exempt_info (
  master_customer_id citext,
  sub_customer_id citext,
  begin_date timestamp,
  end_date timestamp,
  tax_exempt_id citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  cus_tax_exempt_id citext NOT NULL,
  active_flag citext,
  country_code citext,
  state citext,
  PRIMARY KEY (cus_tax_exempt_id)
);
CREATE TABLE cus_volunteer_evaluation (
  cus_volunteer_evaluation_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  evaluation_date timestamp,
  evaluated_by_user_id citext,
  evaluation_period_begin_date timestamp,
  evaluation_period_end_date timestamp,
  evaluation_comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  overall_evaluation_score_code citext,
  PRIMARY KEY (cus_volunteer_evaluation_id)
);
CREATE TABLE cus_volunteer_interest (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  interest_category_code citext NOT NULL,
  interest_category_subcode citext NOT NULL,
  PRIMARY KEY (master_customer_id, sub_customer_id, interest_category_code, interest_category_subcode)
);
CREATE TABLE cus_volunteer_job_assignment (
  vol_customer_job_assignment_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  vol_event_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  assignment_status_date timestamp,
  fulfilling_job_percentage numeric(18,4),
  job_schedule_id bigint,
  job_assignment_comments citext,
  evaluation_comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  job_code citext,
  monday_flag citext,
  tuesday_flag citext,
  wednesday_flag citext,
  thursday_flag citext,
  friday_flag citext,
  saturday_flag citext,
  sunday_flag citext,
  vol_event_job_id bigint,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  assignment_status_code citext,
  attendance_score_code citext,
  job_performance_score_code citext,
  PRIMARY KEY (vol_customer_job_assignment_id)
);
CREATE TABLE cus_volunteer_job_hours_worked (
  vol_customer_job_hours_id bigint NOT NULL,
  vol_customer_job_assignment_id bigint,
  org_id citext,
  org_unit_id citext,
  vol_event_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  start_date timestamp,
  end_date timestamp,
  total_hours numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  event_code citext,
  event_subcode citext,
  job_code citext,
  PRIMARY KEY (vol_customer_job_hours_id)
);
CREATE TABLE cus_volunteer_qualif_activity (
  cus_volunteer_qualif_activity_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  effective_date timestamp,
  end_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  qualif_status_date timestamp,
  qualification_activity_date timestamp,
  qualification_activity_descr citext,
  assigned_to_user_id citext,
  qualification_type_code citext,
  qualification_type_sub_code citext,
  qualification_level_code citext,
  qualification_status_code citext,
  creation_source_code citext,
  qualification_activity_code citext,
  qualification_activity_subcode citext,
  PRIMARY KEY (cus_volunteer_qualif_activity_id)
);
CREATE TABLE cus_volunteer_reference (
  cus_volunteer_reference_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  reference_mast_cust_id citext,
  reference_sub_cust_id integer,
  reference_label_name citext,
  reference_primary_phone citext,
  reference_primary_email_address citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  reference_received_date timestamp,
  reference_contact_date timestamp,
  reference_status_date timestamp,
  assigned_to_user_id citext,
  contact_method_code citext,
  reference_status_code citext,
  PRIMARY KEY (cus_volunteer_reference_id)
);
CREATE TABLE cus_volunteer_service_history (
  cus_volunteer_service_history_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  service_start_date timestamp,
  service_end_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  volunteer_type_code citext,
  volunteer_class_code citext,
  security_level_code citext,
  volunteer_level_code citext,
  termination_reason_code citext,
  volunteer_service_source_code citext,
  PRIMARY KEY (cus_volunteer_service_history_id)
);
CREATE TABLE cus_volunteer_skill (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  evaluated_by_mast_cust_id citext,
  evaluated_by_sub_cust_id integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  skill_code citext NOT NULL,
  skill_level_code citext,
  skill_level_evaluation_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, skill_code)
);
CREATE TABLE cus_volunteer (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  interview_date timestamp,
  application_date timestamp,
  volunteer_level_date timestamp,
  volunteer_status_date timestamp,
  experience_update_date timestamp,
  available_monday_am_flag citext,
  available_monday_pm_flag citext,
  available_tuesday_am_flag citext,
  available_tuesday_pm_flag citext,
  available_wednesday_am_flag citext,
  available_wednesday_pm_flag citext,
  available_thursday_am_flag citext,
  available_thursday_pm_flag citext,
  available_friday_am_flag citext,
  available_friday_pm_flag citext,
  available_saturday_am_flag citext,
  available_saturday_pm_flag citext,
  available_sunday_am_flag citext,
  available_sunday_pm_flag citext,
  recruited_by_mast_cust_id citext,
  recruited_by_sub_cust_id integer,
  drivers_license_no citext,
  preferred_volunteer_location citext,
  location_not_preferred citext,
  volunteer_initial_begin_date timestamp,
  lifetime_volunteer_hours numeric(18,4),
  annual_volunteer_hours numeric(18,4),
  volunteer_hours_update_date timestamp,
  last_volunteer_date timestamp,
  annual_recognition_award_date timestamp,
  lifetime_recognition_award_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  drivers_license_expiration_date timestamp,
  volunteer_type_code citext,
  volunteer_class_code citext,
  volunteer_reason_code citext,
  security_level_code citext,
  volunteer_level_code citext,
  volunteer_status_code citext,
  termination_reason_code citext,
  best_call_time_code citext,
  volunteer_experience_code citext,
  volunteer_availability_code citext,
  highest_annual_recognition_code citext,
  highest_lifetime_recognition_code citext,
  creation_source_code citext,
  permission_level_code citext,
  drivers_license_state_code citext,
  PRIMARY KEY (org_id, org_unit_id, master_customer_id, sub_customer_id)
);
CREATE TABLE customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext,
  org_unit_id citext,
  record_type citext,
  search_name citext,
  label_name citext,
  can_place_order_flag citext,
  bill_primary_account_flag citext,
  first_name citext,
  middle_name citext,
  last_name citext,
  name_credentials citext,
  nickname citext,
  formal_salutation citext,
  informal_salutation citext,
  customer_class_code citext,
  customer_status_code citext,
  customer_status_date timestamp,
  allow_fax_flag citext,
  allow_email_flag citext,
  allow_phone_flag citext,
  allow_label_sales_flag citext,
  allow_solicitation_flag citext,
  allow_internal_mail_flag citext,
  solicitation_removal_date timestamp,
  taxable_flag citext,
  federal_tax_id citext,
  vat_id citext,
  tax_exempt_id citext,
  ssn citext,
  gender_code citext,
  birth_date timestamp,
  ethnicity_code citext,
  annual_income_range_code citext,
  job_function_code citext,
  revenue_range_code citext,
  staff_range_code citext,
  foundation_flag citext,
  fnd_matching_flag citext,
  fnd_matching_percent numeric(18,4),
  fnd_matching_limit bigint,
  enforce_com_struct_flag citext,
  not_a_duplicate_flag citext,
  merged_to_mast_cust citext,
  merged_to_sub_cust integer,
  exhibitor_flag citext,
  vip_committee_priority integer,
  home_phone citext,
  work_phone citext,
  primary_phone citext,
  primary_fax citext,
  primary_email_address citext,
  primary_url citext,
  primary_job_title citext,
  primary_phone_location_code citext,
  primary_email_location_code citext,
  primary_fax_location_code citext,
  publish_primary_fax_flag citext,
  publish_primary_phone_flag citext,
  publish_primary_email_flag citext,
  publish_home_phone_flag citext,
  publish_work_phone_flag citext,
  default_language_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  image_id bigint,
  bill_primary_employer_flag citext,
  last_first_name citext,
  transcript_country_code citext,
  original_customer_address_id bigint,
  original_customer_address_type_code citext,
  web_segment_creation_flag citext,
  segment_rule_code citext,
  segment_qualifier1 citext,
  segment_qualifier2 citext,
  preferred_comm_method_code citext,
  segment_descr citext,
  name_prefix citext,
  name_suffix citext,
  primary_contact_mast_cust_id citext,
  primary_contact_sub_cust_id integer,
  short_name citext,
  official_committee_flag citext,
  transcript_state_code citext,
  can_create_segments_flag citext,
  include_in_directory_flag citext,
  com_subgroup_mast_cust_id citext,
  com_subgroup_sub_id integer,
  volunteer_flag citext,
  advertiser_flag citext,
  advertising_agency_flag citext,
  bpa_title_only_flag citext,
  prospect_id citext,
  list_code citext,
  potential_duplicate_review_flag citext,
  duplicate_reason citext,
  duplicate_match_probability numeric(18,4),
  original_organization_id citext,
  original_organization_unit_id citext,
  original_source_code citext,
  allow_system_notification_flag citext,
  marital_status_code citext,
  spouse_first_name citext,
  allow_advocacy_flag citext,
  currency_code citext,
  primary_search_group citext,
  primary_search_group_override_flag citext,
  family_flag citext,
  name_credentials_desc citext,
  primary_family_contact_mast_cust_id citext,
  primary_family_contact_sub_cust_id integer,
  include_in_web_mobile_directory_flag citext,
  guest_checkout_flag citext,
  salesforce_external_id citext,
  PRIMARY KEY (master_customer_id, sub_customer_id)
);
CREATE TABLE cus_address_detail (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  cus_address_id bigint NOT NULL,
  priority_seq integer,
  label_name citext,
  company_name citext,
  attention_line citext,
  personal_line citext,
  job_title citext,
  mail_stop citext,
  formatted_detail citext,
  ap_flag citext,
  ship_to_flag citext,
  bill_to_flag citext,
  directory_flag citext,
  confidential_flag citext,
  directory_priority bigint,
  address_status_change_date timestamp,
  recur_flag citext,
  seasonal_start_date timestamp,
  seasonal_end_date timestamp,
  one_time_use_flag citext,
  one_time_use_order_no citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  attention_mast_cust citext,
  attention_sub_cust integer,
  company_mast_cust citext,
  company_sub_cust integer,
  manual_bad_status_flag citext,
  web_mobile_directory_flag citext,
  address_type_code citext NOT NULL,
  address_status_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, cus_address_id, address_type_code)
);
CREATE TABLE cus_dup_cust_group (
  dup_cust_group_id bigint NOT NULL,
  customer_count integer,
  retained_mast_cust citext,
  retained_sub_cust integer,
  merge_completed_flag citext,
  merge_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  match_function citext,
  PRIMARY KEY (dup_cust_group_id)
);
CREATE TABLE cus_activity_doc (
  cus_activity_doc_id bigint NOT NULL,
  cus_activity_id bigint,
  doc_descr citext,
  doc_upload_path citext,
  doc_upload_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (cus_activity_doc_id)
);
CREATE TABLE ecd_product (
  product_id bigint NOT NULL,
  isbn citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  preorder_available_date timestamp,
  PRIMARY KEY (product_id)
);
CREATE TABLE dcd_send_log (
  send_log_id numeric(18,4) NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  product_id bigint,
  file_id numeric(18,4),
  file_to_send citext,
  document_title citext,
  file_size numeric(18,4),
  bytes_sent numeric(18,4),
  status_date timestamp,
  remote_ip citext,
  start_time timestamp,
  end_time timestamp,
  order_no citext,
  confirmation_no numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  order_line_no integer,
  status citext,
  PRIMARY KEY (send_log_id)
);
CREATE TABLE dcd_setup (
  file_id bigint NOT NULL,
  product_id bigint,
  file_name citext,
  document_title citext,
  description citext,
  valid_from timestamp,
  valid_to timestamp,
  limited_downloads_flag citext,
  downloads_allowed bigint,
  display_copyright_flag citext,
  copyright_text citext,
  allowed_time_to_download integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  display_copyright_access_flag citext,
  access_download_flag citext,
  access_view_flag citext,
  display_watermark_flag citext,
  content_size citext,
  watermark_text citext,
  allow_print_flag citext,
  time_to_download_unit_code citext,
  content_source_code citext,
  content_type_code citext,
  PRIMARY KEY (file_id)
);
CREATE TABLE xbt_booth_request (
  xbt_booth_request_id bigint NOT NULL,
  product_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  booth_no citext,
  booth_size citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  priority integer,
  request_date timestamp,
  comments citext,
  length numeric(18,4),
  width numeric(18,4),
  location citext,
  booth_type_code citext,
  PRIMARY KEY (xbt_booth_request_id)
);
CREATE TABLE xbt_customer_point (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  product_id bigint NOT NULL,
  show_points bigint,
  space_points bigint,
  special_points bigint,
  violations bigint,
  total_points bigint,
  value_factor numeric(18,4),
  square_units bigint,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_customer_id, sub_customer_id, product_id)
);
CREATE TABLE xbt_customer_value (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  priority_value numeric(18,4),
  last_show citext,
  total_shows integer,
  consecutive_shows integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  last_show_since timestamp,
  PRIMARY KEY (master_customer_id, sub_customer_id, org_id, org_unit_id)
);
CREATE TABLE xbt_customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  use_primary_address_flag citext,
  cus_address_id bigint,
  directory_name citext,
  signage_name citext,
  contact_mast_cust citext,
  contact_sub_cust integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  address_type_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id)
);
CREATE TABLE xbt_product_booth (
  product_id bigint,
  booth_no citext,
  booth_product_id bigint,
  length numeric(18,4),
  width numeric(18,4),
  adjustment_sq_units numeric(18,4),
  sq_units numeric(18,4),
  master_customer_id citext,
  sub_customer_id integer,
  order_no citext,
  order_line_no integer,
  free_badges integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  booth_rate_link_flag citext,
  signage citext,
  xbt_product_booth_id bigint NOT NULL,
  sort_as citext,
  directory_name citext,
  directory_description citext,
  location citext,
  booth_type_code citext,
  booth_pricing_code citext,
  PRIMARY KEY (xbt_product_booth_id)
);
CREATE TABLE xbt_product_location (
  product_id bigint NOT NULL,
  facility_mast_cust citext,
  facility_sub_cust integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  location citext NOT NULL,
  PRIMARY KEY (product_id, location)
);
CREATE TABLE xbt_product (
  product_id bigint NOT NULL,
  start_date timestamp,
  end_date timestamp,
  last_registration_date timestamp,
  last_refund_date timestamp,
  enforce_inventory_flag citext,
  facility_mast_cust citext,
  facility_sub_cust integer,
  min_free_badges_primary integer,
  min_free_badges_share integer,
  free_badges_per integer,
  free_badge_per_sq_unit integer,
  points_per_dollar numeric(18,4),
  points_per_booth bigint,
  points_per_sq_unit numeric(18,4),
  points_this_product bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  location citext,
  booth_type_code citext,
  free_badge_rule_code citext,
  booth_pricing_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE xbt_space_credit (
  xbt_space_credit_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  order_no citext,
  order_line_no integer,
  show_code citext,
  linked_order_no citext,
  linked_order_line_no integer,
  linked_show_code citext,
  credit_amount numeric(18,4),
  txn_date timestamp,
  far_txn_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  action_code citext,
  PRIMARY KEY (xbt_space_credit_id)
);
CREATE TABLE xbt_space_reduction_fee (
  product_id bigint NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  penalty_percentage numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id, effective_begin_date)
);
CREATE TABLE fac_product_facility (
  product_id bigint NOT NULL,
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id, facility_mast_cust, facility_sub_cust)
);
CREATE TABLE fac_order_detail_food (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  setup_date timestamp,
  tear_down_date timestamp,
  vendor_mast_cust citext,
  vendor_sub_cust integer,
  service_for_no integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE fac_order_detail_option (
  fac_order_detail_option_id bigint NOT NULL,
  order_no citext,
  order_line_no integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  quantity bigint,
  option_begin_date timestamp,
  option_end_date timestamp,
  setup_date timestamp,
  teardown_date timestamp,
  requirement_code citext,
  requirement_subcode citext,
  PRIMARY KEY (fac_order_detail_option_id)
);
CREATE TABLE fac_order_detail (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  facility_mast_cust citext,
  facility_sub_cust integer,
  setup_time integer,
  start_date timestamp,
  end_date timestamp,
  breakdown_time integer,
  expected_attendance integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  facility_room_id citext,
  configuration_code citext,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE fac_product_facility_room (
  product_id bigint NOT NULL,
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  facility_room_id citext NOT NULL,
  PRIMARY KEY (product_id, facility_mast_cust, facility_sub_cust, facility_room_id)
);
CREATE TABLE fac_product_option (
  product_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  default_into_orders_flag citext,
  comments citext,
  requirement_code citext NOT NULL,
  requirement_subcode citext NOT NULL,
  PRIMARY KEY (product_id, requirement_code, requirement_subcode)
);
CREATE TABLE fac_room_schedule_food (
  fac_room_schedule_food_id bigint NOT NULL,
  mtg_room_schedule_master_id bigint,
  start_date timestamp,
  end_date timestamp,
  vendor_mast_cust citext,
  vendor_sub_cust integer,
  service_for_no numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  order_no citext,
  order_line_no integer,
  linked_to_order_flag citext,
  PRIMARY KEY (fac_room_schedule_food_id)
);
CREATE TABLE fac_room_schedule_option (
  fac_room_schedule_option_id bigint NOT NULL,
  mtg_room_schedule_master_id bigint,
  quantity bigint,
  option_start_date timestamp,
  option_end_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  requirement_code citext,
  requirement_subcode citext,
  PRIMARY KEY (fac_room_schedule_option_id)
);
CREATE TABLE fnd_appeal_activity (
  fnd_appeal_activity_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  appeal citext,
  activity_date timestamp,
  description citext,
  contact_count integer,
  campaign citext,
  fund citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_code citext,
  key_code citext,
  market_code citext,
  appeal_activity_code citext,
  PRIMARY KEY (fnd_appeal_activity_id)
);
CREATE TABLE fnd_appeal_premium (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  appeal citext NOT NULL,
  product_id bigint NOT NULL,
  quantity bigint NOT NULL,
  qualifying_amount numeric(18,4),
  add_to_order_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fair_market_value numeric(18,4),
  rate_structure citext,
  rate_code citext,
  PRIMARY KEY (org_id, org_unit_id, appeal, product_id, quantity)
);
CREATE TABLE fnd_appeal (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  appeal citext NOT NULL,
  description citext,
  active_flag citext,
  begin_date timestamp,
  end_date timestamp,
  goal_amount numeric(18,4),
  suggested_amount numeric(18,4),
  notes citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  in_tribute_to_descr citext,
  in_tribute_to_mast_cust citext,
  in_tribute_to_sub_cust integer,
  tribute_primary_cont_mast_cust citext,
  tribute_primary_cont_sub_cust integer,
  tribute_primary_cont_address_id bigint,
  campaign citext,
  appeal_class_code citext,
  tribute_type_code citext,
  tribute_primary_cont_address_type_code citext,
  default_soft_credit_ack_standard_letter_id citext,
  default_hard_credit_ack_standard_letter_id citext,
  default_salutation_code citext,
  default_ack_letter_signor_code citext,
  PRIMARY KEY (org_id, org_unit_id, appeal)
);
CREATE TABLE fnd_event_assigned_prize (
  fnd_event_assigned_prize_id bigint NOT NULL,
  fnd_event_prize_id bigint,
  fnd_event_detail_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (fnd_event_assigned_prize_id)
);
CREATE TABLE fnd_auction_item_component (
  fnd_auction_item_id bigint NOT NULL,
  fnd_procurement_detail_id bigint NOT NULL,
  quantity bigint,
  tangible_flag citext,
  certificate_flag citext,
  create_certificate_flag citext,
  image_url citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (fnd_auction_item_id, fnd_procurement_detail_id)
);
CREATE TABLE fnd_auction_item_default (
  fnd_auction_item_default_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  fnd_event_detail_id bigint,
  min_bid_pct numeric(18,4),
  guaranteed_bid_pct numeric(18,4),
  bid_lines integer,
  taxable_flag citext,
  special_taxable_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  map_category_code citext,
  map_category_subcode citext,
  map_type_code citext,
  PRIMARY KEY (fnd_auction_item_default_id)
);
CREATE TABLE fnd_auction_item (
  fnd_auction_item_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  org_id citext,
  org_unit_id citext,
  catalog_name citext,
  catalog_number citext,
  starting_bid_amount numeric(18,4),
  min_bid_amount numeric(18,4),
  min_raise_amount numeric(18,4),
  guaranteed_bid_amount numeric(18,4),
  sold_price_amount numeric(18,4),
  taxable_flag citext,
  setup_configuration citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  image_url citext,
  fnd_event_product_map_id bigint,
  auction_item_name citext,
  auction_item_name_extended citext,
  auction_item_description citext,
  fair_market_value numeric(18,4),
  special_taxable_flag citext,
  primary_search_group citext,
  fnd_event_master_id bigint,
  long_description citext,
  worded_value citext,
  fnd_event_registrant_id bigint,
  product_id bigint,
  web_enable_flag citext,
  map_category_code citext,
  map_category_subcode citext,
  auction_type_code citext,
  map_type_code citext,
  auction_item_type_code citext,
  PRIMARY KEY (fnd_auction_item_id)
);
CREATE TABLE fnd_campaign (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  campaign citext NOT NULL,
  description citext,
  active_flag citext,
  date_restricted_flag citext,
  begin_date timestamp,
  end_date timestamp,
  goal_amount numeric(18,4),
  parent_campaign citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  in_tribute_to_descr citext,
  in_tribute_to_mast_cust citext,
  in_tribute_to_sub_cust integer,
  tribute_primary_cont_mast_cust citext,
  tribute_primary_cont_sub_cust integer,
  tribute_primary_cont_address_id bigint,
  campaign_class_code citext,
  recognition_structure citext,
  tribute_type_code citext,
  tribute_primary_cont_address_type_code citext,
  default_soft_credit_ack_standard_letter_id citext,
  default_hard_credit_ack_standard_letter_id citext,
  default_salutation_code citext,
  default_ack_letter_signor_code citext,
  PRIMARY KEY (org_id, org_unit_id, campaign)
);
CREATE TABLE fnd_customer_capability_score (
  fnd_customer_capability_score_id numeric(18,4) NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  date_from timestamp,
  date_to timestamp,
  comments citext,
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  capability_code citext,
  inclination_code citext,
  calculated_capability_score_code citext,
  assigned_capability_score_code citext,
  PRIMARY KEY (fnd_customer_capability_score_id, org_id, org_unit_id)
);
CREATE TABLE fnd_credit_hh_member_vw (
  cus_hh_member_id bigint,
  cus_household_id citext,
  last_first_name citext,
  fnd_credit_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  txn_date timestamp,
  soft_credit_flag citext,
  campaign citext,
  fund citext,
  appeal citext,
  description citext,
  credit_amount numeric(18,4),
  ack_letter_print_date timestamp,
  comments citext,
  product_id bigint,
  order_no citext,
  order_line_no integer,
  product_type_code citext,
  donor_name citext,
  credit_type_code citext,
  credit_role_code citext,
  PRIMARY KEY (fnd_credit_id)
);
CREATE TABLE fnd_credit (
  fnd_credit_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  txn_date timestamp,
  payment_based_flag citext,
  soft_credit_flag citext,
  product_id bigint,
  order_no citext,
  order_line_no integer,
  campaign citext,
  fund citext,
  appeal citext,
  solicitor_mast_cust citext,
  solicitor_sub_cust integer,
  description citext,
  credit_amount numeric(18,4),
  ack_letter_print_date timestamp,
  donor_name citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  parent_product citext,
  product_code citext,
  solicitor_team citext,
  product_type_code citext,
  appeal_activity_code citext,
  credit_type_code citext,
  ack_letter_code citext,
  credit_role_code citext,
  record_type_code citext,
  ack_standard_letter_id citext,
  salutation_type_code citext,
  ack_letter_signor_code citext,
  PRIMARY KEY (fnd_credit_id)
);
CREATE TABLE fnd_customer_funding_disinterest (
  fnd_customer_disinterest_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  funding_disinterest_code citext,
  PRIMARY KEY (fnd_customer_disinterest_id)
);
CREATE TABLE fnd_customer_funding_interest (
  fnd_customer_interest_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  funding_interest_code citext,
  PRIMARY KEY (fnd_customer_interest_id)
);
CREATE TABLE fnd_customer_goal (
  fnd_customer_goal_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  begin_date timestamp,
  goal_begin_date timestamp,
  goal_end_date timestamp,
  active_flag citext,
  fiscal_year citext,
  fund citext,
  appeal citext,
  campaign citext,
  goal_amount numeric(18,4),
  comments citext,
  actual_donation_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  expected_donation_type_code citext,
  PRIMARY KEY (fnd_customer_goal_id)
);
CREATE TABLE fnd_customer_recognition (
  customer_recognition_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  campaign citext,
  fund citext,
  donation_amount numeric(18,4),
  award_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recognition_structure citext,
  customer_type_code citext,
  recognition_level_code citext,
  PRIMARY KEY (customer_recognition_id)
);
CREATE TABLE fnd_customer_solicitor_team (
  fnd_customer_solicitor_team_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  solicitor_mast_cust citext,
  solicitor_sub_cust integer,
  team citext,
  begin_date timestamp,
  end_date timestamp,
  active_flag citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  appeal citext,
  campaign citext,
  fund citext,
  team_class_code citext,
  PRIMARY KEY (fnd_customer_solicitor_team_id)
);
CREATE TABLE fnd_customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  income_update_date timestamp,
  yearly_giving_estimate numeric(18,4),
  acknowledgement_name citext,
  account_manager citext,
  spouse_name citext,
  spouse_birthday timestamp,
  children_names citext,
  comments citext,
  foundation_flag citext,
  fnd_matching_flag citext,
  fnd_matching_percent numeric(18,4),
  fnd_matching_limit numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_yearly_matching_limit numeric(18,4),
  anonymous_flag citext,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  external_wealth_date timestamp,
  income_range_code citext,
  income_source_code citext,
  donor_class_code citext,
  donor_giving_status_code citext,
  donor_giving_class_code citext,
  external_wealth_code citext,
  PRIMARY KEY (org_id, org_unit_id, master_customer_id, sub_customer_id)
);
CREATE TABLE fnd_event_account (
  budget_account citext NOT NULL,
  account_name citext,
  account_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  PRIMARY KEY (budget_account)
);
CREATE TABLE fnd_event_budget_detail (
  fnd_event_budget_detail_id bigint NOT NULL,
  fnd_event_budget_id bigint,
  company_number citext,
  account citext NOT NULL,
  org_id citext,
  org_unit_id citext,
  description citext,
  budget_amount numeric(18,4),
  actual_amount numeric(18,4),
  required_item_flag citext,
  closed_actual_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_product_map_id bigint,
  PRIMARY KEY (fnd_event_budget_detail_id, account)
);
CREATE TABLE fnd_event_budget_expense (
  fnd_event_budget_detail_id bigint NOT NULL,
  fnd_event_budget_expense_id bigint NOT NULL,
  expense_date timestamp,
  amount numeric(18,4),
  vendor_master_customer_id citext,
  vendor_sub_customer_id integer,
  vendor_name citext,
  expense_reference citext,
  expense_contract citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  comments citext,
  concurrency_id bigint DEFAULT 0,
  account citext,
  org_id citext,
  org_unit_id citext,
  company_number citext,
  expense_class_code citext,
  PRIMARY KEY (fnd_event_budget_detail_id, fnd_event_budget_expense_id)
);
CREATE TABLE fnd_event_budget_template_detail (
  fnd_event_budget_template_id bigint,
  org_id citext,
  org_unit_id citext,
  budget_detail_description citext,
  required_item_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  account citext,
  company_number citext,
  fnd_event_budget_template_detail_id bigint NOT NULL,
  PRIMARY KEY (fnd_event_budget_template_detail_id)
);
CREATE TABLE fnd_event_budget_template (
  fnd_event_budget_template_id bigint NOT NULL,
  template_description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  template_code citext,
  PRIMARY KEY (fnd_event_budget_template_id)
);
CREATE TABLE fnd_event_budget (
  fnd_event_budget_id bigint NOT NULL,
  description citext,
  last_calculation_date timestamp,
  previous_fnd_event_budget_id bigint,
  fnd_event_detail_id bigint,
  org_id citext,
  org_unit_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_budget_template_id bigint,
  PRIMARY KEY (fnd_event_budget_id)
);
CREATE TABLE fnd_event_committee_member (
  fnd_event_committee_member_id bigint NOT NULL,
  fnd_event_committee_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  participation_status_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  member_address_id bigint,
  calculated_label_name citext,
  position_code citext,
  participation_status_code citext,
  member_address_type_code citext,
  position_subcode citext,
  PRIMARY KEY (fnd_event_committee_member_id)
);
CREATE TABLE fnd_event_committee (
  fnd_event_committee_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  committee_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  national_flag citext,
  committee_class_code citext,
  committee_type_code citext,
  committee_status_code citext,
  PRIMARY KEY (fnd_event_committee_id)
);
CREATE TABLE fnd_event_default_map (
  fnd_event_default_map_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  primary_search_group citext,
  map_description citext,
  product_id bigint,
  parent_product citext,
  product_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  function_type_code citext,
  event_type_code citext,
  map_category_code citext,
  map_category_subcode citext,
  map_type_code citext,
  subsystem citext,
  PRIMARY KEY (fnd_event_default_map_id)
);
CREATE TABLE fnd_event_detail (
  fnd_event_detail_id bigint NOT NULL,
  fnd_event_master_id bigint,
  event_name citext,
  event_status_date timestamp,
  sort_order integer,
  event_description citext,
  alternate_description citext,
  location_mast_cust_id citext,
  location_sub_cust_id integer,
  start_date timestamp,
  end_date timestamp,
  project_number citext,
  registrant_capacity integer,
  requires_registration_flag citext,
  registration_cutoff_date timestamp,
  check_in_date timestamp,
  city citext,
  venue citext,
  state citext,
  distance numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  auction_types citext,
  tbd_start_date_flag citext,
  volunteers_event_flag citext,
  active_flag citext,
  location_name citext,
  required_event_flag citext,
  chair_master_customer_id citext,
  chair_sub_customer_id integer,
  taxable_flag citext,
  special_taxable_flag citext,
  previous_fnd_event_master_id bigint,
  previous_fnd_event_detail_id bigint,
  capacity_total bigint,
  capacity_other bigint,
  national_flag citext,
  event_type_code citext,
  event_status_code citext,
  event_season_code citext,
  appeal_code citext,
  country_code citext,
  fiscal_year_code citext,
  event_type_subcode citext,
  PRIMARY KEY (fnd_event_detail_id)
);
CREATE TABLE fnd_event_forecast (
  fnd_event_forecasting_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  fnd_event_team_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  act_registrant_average_amount numeric(18,4),
  act_number_of_registrants integer,
  act_corporate_other_amount numeric(18,4),
  act_matching_gift_amount numeric(18,4),
  act_sponsorship_amount numeric(18,4),
  act_sneaker_sales_amount numeric(18,4),
  act_total_revenue_amount numeric(18,4),
  for_registrant_average_amount numeric(18,4),
  for_number_of_registrants integer,
  for_corporate_other_amount numeric(18,4),
  for_matching_gift_amount numeric(18,4),
  for_sponsorship_amount numeric(18,4),
  for_sneaker_sales_amount numeric(18,4),
  for_total_revenue_amount numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  act_walker_money_amount numeric(18,4),
  for_walker_money_amount numeric(18,4),
  national_sneaker_rev_amount numeric(18,4),
  national_sponsor_rev_amount numeric(18,4),
  act_wrap_around_amount numeric(18,4),
  for_wrap_around_amount numeric(18,4),
  manual_flag citext,
  last_actual_calc_date timestamp,
  company_forecast_team_rollup_flag citext,
  fnd_event_master_id bigint,
  num_internal_kickoffs bigint,
  team_fundraising_goal numeric(18,4),
  num_walker_goals numeric(18,4),
  corporate_recruitment_event_attendance bigint,
  family_team_event_attendance bigint,
  team_capt_kickoff_attendance bigint,
  awards_ceremony_attendance bigint,
  imported_walk_event_detail_id bigint,
  forecast_type_code citext,
  PRIMARY KEY (fnd_event_forecasting_id)
);
CREATE TABLE fnd_event_invitation (
  fnd_event_invitation_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  label_name citext,
  attendance_date timestamp,
  comments citext,
  invitation_flag citext,
  invitation_date timestamp,
  rsvp_flag citext,
  rsvp_date timestamp,
  attended_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_master_id bigint,
  PRIMARY KEY (fnd_event_invitation_id)
);
CREATE TABLE fnd_event_invite_list_detail (
  fnd_event_invite_list_detail_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  attendance_list_name citext,
  master_customer_id citext,
  sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_master_id citext,
  PRIMARY KEY (fnd_event_invite_list_detail_id)
);
CREATE TABLE fnd_event_invite_list (
  attendance_list_name citext NOT NULL,
  list_owner citext,
  list_query_name citext,
  query_customer_field citext,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  creation_method_code citext,
  PRIMARY KEY (attendance_list_name)
);
CREATE TABLE fnd_event_master (
  fnd_event_master_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  function_name citext,
  long_description citext,
  short_description citext,
  location_mast_cust_id citext,
  location_sub_cust_id integer,
  location_name citext,
  chapter_mast_cust_id citext,
  chapter_sub_cust_id integer,
  start_date timestamp,
  end_date timestamp,
  active_flag citext,
  approved_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  primary_search_group citext,
  location_city citext,
  location_state citext,
  function_theme citext,
  image_url citext,
  web_enabled_flag citext,
  previous_fnd_event_master_id bigint,
  location_country_code citext,
  event_type_code citext,
  fiscal_year_code citext,
  PRIMARY KEY (fnd_event_master_id)
);
CREATE TABLE fnd_event_product_component (
  fnd_event_product_component_id bigint NOT NULL,
  fnd_event_product_id bigint,
  component_name citext,
  quantity bigint,
  unit_fair_market_value_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  component_type_code citext,
  PRIMARY KEY (fnd_event_product_component_id)
);
CREATE TABLE fnd_event_prize_award (
  fnd_event_prize_award_id bigint NOT NULL,
  fnd_event_prize_id bigint,
  fnd_event_prize_option_id bigint,
  fnd_event_registrant_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (fnd_event_prize_award_id)
);
CREATE TABLE fnd_event_prize_option (
  fnd_event_prize_id bigint,
  fnd_event_prize_option_id bigint NOT NULL,
  sort_order integer,
  valid_to_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  valid_from_date timestamp,
  active_flag citext,
  prize_option_description citext,
  prize_option_code citext,
  PRIMARY KEY (fnd_event_prize_option_id)
);
CREATE TABLE fnd_event_prize (
  fnd_event_prize_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  prize_description citext,
  amount_required_flag citext,
  prize_level_amount numeric(18,4),
  notification_pct numeric(18,4),
  prize_vendor_mast_cust_id citext,
  prize_vendor_sub_cust_id integer,
  fnd_event_detail_id bigint,
  valid_to_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  valid_from_date timestamp,
  active_flag citext,
  PRIMARY KEY (fnd_event_prize_id)
);
CREATE TABLE fnd_event_product_map (
  fnd_event_detail_id bigint,
  product_id bigint,
  map_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_product_map_id bigint NOT NULL,
  web_default_donation_flag citext,
  web_enabled_flag citext,
  map_category_code citext,
  map_type_code citext NOT NULL,
  map_category_subcode citext,
  PRIMARY KEY (fnd_event_product_map_id, map_type_code)
);
CREATE TABLE fnd_event_product (
  fnd_event_product_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  fnd_event_product_map_id bigint,
  product_id bigint,
  long_description citext,
  component_only_flag citext,
  taxable_flag citext,
  special_taxable_flag citext,
  fixed_price_flag citext,
  default_price_amount numeric(18,4),
  fair_market_value_amount numeric(18,4),
  product_name citext,
  max_quantity bigint,
  can_purchase_online_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  event_product_type_code citext,
  display_type_code citext,
  PRIMARY KEY (fnd_event_product_id)
);
CREATE TABLE fnd_event_prog_rpt_template (
  fnd_event_progress_report_template_id bigint NOT NULL,
  template_name citext,
  template_description citext,
  available_begin_date timestamp,
  availalbe_end_date timestamp,
  active_flag citext,
  national_flag citext,
  chapter_master_customer_id citext,
  chapter_sub_customer_id integer,
  default_merge_text_1 citext,
  default_merge_text_2 citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  template_type_code citext,
  PRIMARY KEY (fnd_event_progress_report_template_id)
);
CREATE TABLE fnd_event_progress_report (
  fnd_event_progress_report_id bigint NOT NULL,
  fnd_event_progress_report_template_id bigint,
  fnd_event_detail_id bigint,
  report_name citext,
  merge_text_1 citext,
  merge_text_2 citext,
  registration_url citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (fnd_event_progress_report_id)
);
CREATE TABLE fnd_event_registrant_detail (
  fnd_event_registrant_detail_id bigint NOT NULL,
  fnd_event_registrant_id bigint,
  fnd_event_product_id bigint,
  fnd_event_detail_id bigint,
  parent_fnd_event_registrant_id bigint,
  component_flag citext,
  billed_fair_market_value numeric(18,4),
  billed_amount numeric(18,4),
  quantity bigint,
  parent_order_line_no integer,
  wait_list_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  parent_order_no citext,
  in_honor_of citext,
  fnd_event_master_id bigint,
  registrant_type_code citext,
  registrant_relationship_code citext,
  registrant_class_code citext,
  PRIMARY KEY (fnd_event_registrant_detail_id)
);
CREATE TABLE fnd_event_registrant_email_notification (
  fnd_event_registrant_email_notification_id bigint NOT NULL,
  fnd_event_registrant_id bigint,
  fnd_event_detail_id bigint,
  email_address citext,
  donated citext,
  joined citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (fnd_event_registrant_email_notification_id)
);
CREATE TABLE fnd_event_registrant (
  fnd_event_registrant_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  fnd_event_team_id bigint,
  team_captain_flag citext,
  team_lead_flag citext,
  qualified_flag citext,
  waiver_flag citext,
  waiver_date timestamp,
  checked_in_flag citext,
  bid_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  team_captain_registrant_id bigint,
  goal_amount numeric(18,4),
  registration_date timestamp,
  transfer_to_registrant_id bigint,
  company_has_matching_gift_flag citext,
  company_sponsorship_interest_flag citext,
  display_name_consent_flag citext,
  display_donations_online_flag citext,
  display_donation_amounts_flag citext,
  primary_bid_no_flag citext,
  available_to_web_flag citext,
  head_of_household_flag citext,
  registrant_url citext,
  registrant_name citext,
  org_id citext,
  org_unit_id citext,
  registered_as_formal citext,
  registered_as_informal citext,
  registered_as_code citext,
  shirt_size_code citext,
  registrant_status_code citext,
  bid_number_control_code citext,
  PRIMARY KEY (fnd_event_registrant_id)
);
CREATE TABLE fnd_event_related_customer (
  fnd_event_related_customer_id bigint NOT NULL,
  fnd_event_detail_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  cus_address_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  pr_title citext,
  pr_message citext,
  pr_logo_image_url citext,
  relationship_type_code citext,
  relationship_code citext,
  relationship_status_code citext,
  cus_address_type_code citext,
  PRIMARY KEY (fnd_event_related_customer_id)
);
CREATE TABLE fnd_event_task_activity (
  fnd_event_task_activity_id bigint NOT NULL,
  fnd_event_task_id bigint,
  activity_date timestamp,
  short_description citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  activity_type_code citext,
  PRIMARY KEY (fnd_event_task_activity_id)
);
CREATE TABLE fnd_event_task_actvity (
  fnd_event_task_activity_id bigint NOT NULL,
  fnd_event_task_id bigint,
  short_description citext,
  activity_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  activity_type_code citext,
  PRIMARY KEY (fnd_event_task_activity_id)
);
CREATE TABLE fnd_event_task (
  fnd_event_task_id bigint NOT NULL,
  fnd_event_committee_id bigint,
  task_seq_no citext,
  task_description citext,
  assigned_master_customer_id citext,
  assigned_sub_customer_id integer,
  subject citext,
  assigned_date timestamp,
  start_date timestamp,
  start_date_req_flag citext,
  completed_date timestamp,
  completed_date_req_flag citext,
  prospect_master_customer_id citext,
  prospect_sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  needed_by_date timestamp,
  completed_flag citext,
  fnd_event_detail_id bigint,
  fnd_event_master_id bigint,
  task_type_code citext,
  task_status_code citext,
  task_priority_code citext,
  PRIMARY KEY (fnd_event_task_id)
);
CREATE TABLE fnd_event_team_link (
  fnd_event_detail_id bigint NOT NULL,
  fnd_event_team_id bigint NOT NULL,
  team_name citext,
  team_goal_amount numeric(18,4),
  team_message citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  team_commitment_flag citext,
  transfer_flag citext,
  transfer_to_fnd_event_detail_id bigint,
  transfer_to_fnd_event_team_id bigint,
  constituent_mast_cust_id citext,
  constituent_sub_cust_id integer,
  linked_constituent_name citext,
  linked_team_status_code citext,
  PRIMARY KEY (fnd_event_detail_id, fnd_event_team_id)
);
CREATE TABLE fnd_event_team (
  fnd_event_team_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  team_name citext,
  constituent_mast_cust_id citext,
  constituent_sub_cust_id integer,
  linked_constituent_name citext,
  chapter_mast_cust_id citext,
  chapter_sub_cust_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  active_flag citext,
  team_status_date timestamp,
  team_type_code citext,
  team_status_code citext,
  PRIMARY KEY (fnd_event_team_id)
);
CREATE TABLE fnd_expense (
  fnd_expense_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  expense_date timestamp,
  description citext,
  expense_amount numeric(18,4),
  expense_reference citext,
  campaign citext,
  fund citext,
  appeal citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  expense_class_code citext,
  PRIMARY KEY (fnd_expense_id)
);
CREATE TABLE fnd_fund_product_account_default (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  fund citext NOT NULL,
  ar_account_company_number citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ar_account citext,
  agency_deferred_disc_account citext,
  agency_disc_account citext,
  ppl_account citext,
  writeoff_account citext,
  revenue_account citext,
  deferred_revenue_account citext,
  PRIMARY KEY (org_id, org_unit_id, fund)
);
CREATE TABLE fnd_fund (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  fund citext NOT NULL,
  description citext,
  active_flag citext,
  date_restricted_flag citext,
  begin_date timestamp,
  end_date timestamp,
  restricted_flag citext,
  restriction citext,
  goal_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  in_tribute_to_descr citext,
  in_tribute_to_mast_cust citext,
  in_tribute_to_sub_cust integer,
  tribute_primary_cont_mast_cust citext,
  tribute_primary_cont_sub_cust integer,
  tribute_primary_cont_address_id bigint,
  fund_class_code citext,
  recognition_structure citext,
  tribute_type_code citext,
  tribute_primary_cont_address_type_code citext,
  default_soft_credit_ack_standard_letter_id citext,
  default_hard_credit_ack_standard_letter_id citext,
  default_salutation_code citext,
  default_ack_letter_signor_code citext,
  PRIMARY KEY (org_id, org_unit_id, fund)
);
CREATE TABLE fnd_generic_product_map (
  fnd_generic_product_map_id bigint NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  primary_search_group citext,
  product_id bigint NOT NULL,
  fnd_event_master_id bigint,
  fnd_event_detail_id bigint,
  default_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  web_donation_type_code citext,
  PRIMARY KEY (fnd_generic_product_map_id, org_id, org_unit_id, product_id)
);
CREATE TABLE fnd_hh_credit (
  fnd_hh_credit_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  cus_household_id citext,
  txn_date timestamp,
  manual_credit_flag citext,
  product_id bigint,
  order_no citext,
  order_line_no integer,
  campaign citext,
  fund citext,
  appeal citext,
  solicitor_mast_cust citext,
  solicitor_sub_cust integer,
  description citext,
  credit_amount numeric(18,4),
  ack_letter_print_date timestamp,
  donor_name citext,
  comments citext,
  concurrency_id bigint DEFAULT 0,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  solicitor_team citext,
  product_type_code citext,
  appeal_activity_code citext,
  ack_letter_code citext,
  record_type_code citext,
  ack_standard_letter_id citext,
  salutation_type_code citext,
  ack_letter_signor_code citext,
  PRIMARY KEY (fnd_hh_credit_id)
);
CREATE TABLE fnd_hh_recognition (
  fnd_hh_recognition_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  cus_household_id citext,
  campaign citext,
  fund citext,
  donation_amount numeric(18,4),
  award_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recognition_structure citext,
  customer_type_code citext,
  recognition_level_code citext,
  PRIMARY KEY (fnd_hh_recognition_id)
);
CREATE TABLE fnd_moves_plan_task_template (
  fnd_moves_plan_template_id numeric(18,4) NOT NULL,
  task_name citext NOT NULL,
  task_sort_order integer,
  task_descr citext,
  duration_in_days integer,
  if_successful_next_task_name citext,
  if_not_successful_next_task_name citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  task_type_code citext,
  PRIMARY KEY (fnd_moves_plan_template_id, task_name)
);
CREATE TABLE fnd_moves_plan_template (
  fnd_moves_plan_template_id numeric(18,4) NOT NULL,
  org_id citext,
  org_unit_id citext,
  moves_plan_type_template_name citext,
  fund citext,
  campaign citext,
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  moves_plan_type citext,
  PRIMARY KEY (fnd_moves_plan_template_id)
);
CREATE TABLE fnd_moves_plan_type (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  moves_plan_type citext NOT NULL,
  moves_plan_type_descr citext,
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, moves_plan_type)
);
CREATE TABLE fnd_moves_plan_type_gift_type (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  moves_plan_type citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  product_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, moves_plan_type, product_type_code)
);
CREATE TABLE fnd_moves_plan_type_stage (
  fnd_moves_plan_type_stage_id numeric(18,4) NOT NULL,
  sort_order integer,
  org_id citext,
  org_unit_id citext,
  moves_plan_type citext,
  pipeline_pct numeric(18,4),
  active_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  moves_stage_code citext,
  PRIMARY KEY (fnd_moves_plan_type_stage_id)
);
CREATE TABLE fnd_planned_giving_hh_member_vw (
  cus_hh_member_id bigint,
  cus_household_id citext,
  last_first_name citext,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  plan_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  principal_amount numeric(18,4),
  staff_assigned citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  plan_type_code citext,
  plan_status_code citext,
  PRIMARY KEY (org_id, org_unit_id, plan_id)
);
CREATE TABLE fnd_planned_giving (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  description citext,
  principal_amount numeric(18,4),
  cost_basis numeric(18,4),
  interest_rate numeric(18,4),
  payout_rate numeric(18,4),
  terms_in_years integer,
  first_payment_date timestamp,
  plan_status_date timestamp,
  record_creation_date timestamp,
  transfer_date timestamp,
  valuation_date timestamp,
  trustee citext,
  staff_assigned citext,
  beneficiary_1 citext,
  beneficiary_2 citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  plan_id citext NOT NULL,
  executor_name citext,
  executor_phone citext,
  executor_fax citext,
  executor_email_address citext,
  charitable_deduction_amount numeric(18,4),
  annual_payment_amount numeric(18,4),
  tax_free_portion_amount numeric(18,4),
  ordinary_income_amount numeric(18,4),
  beneficiary_1_birth_date timestamp,
  beneficiary_2_birth_date timestamp,
  annual_income_amount numeric(18,4),
  fund_rate_of_return_pct numeric(18,4),
  annuity_rate_pct numeric(18,4),
  depreciable_value_amount numeric(18,4),
  useful_life_in_years integer,
  salvage_value_amount numeric(18,4),
  planned_giving_professional_mast_cust citext,
  planned_giving_professional_sub_cust integer,
  planned_giving_professional_name citext,
  staff_user_id citext,
  donor_death_date timestamp,
  executor_address citext,
  plan_type_code citext,
  asset_type_code citext,
  payout_frequency_code citext,
  plan_status_code citext,
  campaign citext,
  fund citext,
  appeal citext,
  PRIMARY KEY (org_id, org_unit_id, plan_id)
);
CREATE TABLE fnd_procurement_contact (
  fnd_procurement_id bigint,
  fnd_procurement_contact_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  cus_address_id bigint,
  primary_phone citext,
  primary_email_address citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_donor_as citext,
  fnd_credit_id bigint,
  contact_type_code citext,
  cus_address_type_code citext,
  PRIMARY KEY (fnd_procurement_contact_id)
);
CREATE TABLE fnd_procurement_credit (
  fnd_procurement_id bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  cus_address_id bigint,
  contact_phone citext,
  contact_email citext,
  credit_pct numeric(18,4),
  credit_amt numeric(18,4),
  anonymous_flag citext,
  fnd_credit_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_address_type_code citext,
  PRIMARY KEY (fnd_procurement_id, master_customer_id, sub_customer_id)
);
CREATE TABLE fnd_procurement_detail (
  fnd_procurement_detail_id bigint NOT NULL,
  fnd_procurement_id bigint,
  fnd_procurement_location_id bigint,
  unassigned_quantity bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_detail_id bigint,
  assigned_quantity bigint,
  PRIMARY KEY (fnd_procurement_detail_id)
);
CREATE TABLE fnd_procurement_history (
  fnd_procurement_history_id bigint NOT NULL,
  txn_date timestamp,
  txn_qty bigint,
  fnd_procurement_detail_id bigint,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  fnd_event_master_id bigint,
  fnd_procurement_location_id bigint,
  procurement_txn_code citext,
  adjustment_reason_code citext,
  PRIMARY KEY (fnd_procurement_history_id)
);
CREATE TABLE fnd_procurement_location (
  fnd_procurement_location_id bigint NOT NULL,
  location_name citext,
  subgroup_master_customer_id citext,
  subgroup_sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  contact_master_customer_id citext,
  contact_sub_customer_id integer,
  location_master_customer_id citext,
  location_sub_customer_id integer,
  default_flag citext,
  active_flag citext,
  org_id citext,
  org_unit_id citext,
  PRIMARY KEY (fnd_procurement_location_id)
);
CREATE TABLE fnd_procurement (
  fnd_procurement_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  procurement_name citext,
  description citext,
  restriction citext,
  fair_market_value numeric(18,4),
  procured_qty bigint,
  available_qty bigint,
  certificate_flag citext,
  create_certificate_flag citext,
  certificate_expiration_date timestamp,
  image_url citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  promised_qty bigint,
  fnd_event_task_id bigint,
  tangible_flag citext,
  fnd_event_detail_id bigint,
  approved_flag citext,
  active_flag citext,
  primary_search_group citext,
  fnd_event_master_id bigint,
  promised_date timestamp,
  procurement_status_code citext,
  procurement_type_code citext,
  PRIMARY KEY (fnd_procurement_id)
);
CREATE TABLE fnd_product (
  product_id bigint NOT NULL,
  matching_gift_product_id bigint,
  allow_recurring_gift_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  default_soft_credit_ack_standard_letter_id citext,
  default_hard_credit_ack_standard_letter_id citext,
  default_salutation_code citext,
  default_ack_letter_signor_code citext,
  tribute_donation_contact_ack_letter_id citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE fnd_proposal (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  description citext,
  deadline_date timestamp,
  submission_date timestamp,
  review_date timestamp,
  decision_date timestamp,
  requested_amount numeric(18,4),
  expected_amount numeric(18,4),
  contact_person citext,
  contact_phone citext,
  purpose citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  proposal_id citext NOT NULL,
  contact_email_address citext,
  comments citext,
  proposal_status_code citext,
  campaign citext,
  fund citext,
  appeal citext,
  PRIMARY KEY (proposal_id, org_id, org_unit_id)
);
CREATE TABLE fnd_prospect_moves_plan_comment (
  fnd_prospect_moves_plan_id bigint NOT NULL,
  comment_seq bigint NOT NULL,
  comments citext,
  comment_date timestamp,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (fnd_prospect_moves_plan_id, comment_seq)
);
CREATE TABLE fnd_prospect_moves_plan_stage (
  fnd_prospect_moves_plan_stage_id numeric(18,4) NOT NULL,
  fnd_prospect_moves_plan_id bigint,
  moves_stage_date timestamp,
  comments citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  solicitor_mast_cust_id citext,
  solicitor_sub_cust_id integer,
  moves_stage_code citext,
  PRIMARY KEY (fnd_prospect_moves_plan_stage_id)
);
CREATE TABLE fnd_prospect_moves_plan_task (
  fnd_prospect_moves_plan_id bigint NOT NULL,
  task_name citext NOT NULL,
  task_sort_order integer,
  task_descr citext,
  duration_in_days integer,
  projected_completion_date timestamp,
  if_successful_next_task_name citext,
  if_not_successful_next_task_name citext,
  task_status_date timestamp,
  email_sent_flag citext,
  product_id bigint,
  consider_plan_completed_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  task_type_code citext,
  task_status_code citext,
  letter_id citext,
  PRIMARY KEY (fnd_prospect_moves_plan_id, task_name)
);
CREATE TABLE fnd_prospect_moves_plan (
  fnd_prospect_moves_plan_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  fnd_moves_plan_template_id bigint,
  org_id citext,
  org_unit_id citext,
  primary_contact_mast_cust_id citext,
  primary_contact_sub_cust_id integer,
  primary_search_group citext,
  lead_volunteer_mast_cust_id citext,
  lead_volunteer_sub_cust_id integer,
  fund citext,
  campaign citext,
  list_code citext,
  prospect_source citext,
  gift_goal_amount numeric(18,4),
  moves_plan_completed_flag citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  solicitor_mast_cust_id citext,
  solicitor_sub_cust_id integer,
  moves_plan_status_date timestamp,
  projected_plan_completion_date timestamp,
  gift_amount numeric(18,4),
  gift_date timestamp,
  moves_stage_code citext,
  moves_plan_status_code citext,
  priority_rating_code citext,
  moves_plan_type citext,
  PRIMARY KEY (fnd_prospect_moves_plan_id)
);
CREATE TABLE fnd_recognition_level (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  active_flag citext,
  min_amount numeric(18,4),
  max_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recognition_structure citext NOT NULL,
  recognition_level_code citext NOT NULL,
  customer_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, recognition_structure, customer_type_code, recognition_level_code)
);
CREATE TABLE fnd_recognition_structure (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  lifetime_flag citext,
  always_process_flag citext,
  qualifying_months integer,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recognition_structure citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, recognition_structure)
);
CREATE TABLE fnd_solicitor_goal (
  fnd_solicitor_goal_id bigint NOT NULL,
  solicitor_mast_cust citext,
  solicitor_sub_cust integer,
  begin_date timestamp,
  goal_begin_date timestamp,
  goal_end_date timestamp,
  active_flag citext,
  fiscal_year citext,
  fund citext,
  appeal citext,
  campaign citext,
  goal_amount numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  actual_donation_amount numeric(18,4),
  expected_donation_type_code citext,
  PRIMARY KEY (fnd_solicitor_goal_id)
);
CREATE TABLE fnd_solicitor (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  solicitor_mast_cust citext NOT NULL,
  solicitor_sub_cust integer NOT NULL,
  begin_date timestamp NOT NULL,
  end_date timestamp,
  active_flag citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, solicitor_mast_cust, solicitor_sub_cust, begin_date)
);
CREATE TABLE fnd_team (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  team citext NOT NULL,
  description citext,
  active_flag citext,
  begin_date timestamp,
  end_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  team_class_code citext,
  PRIMARY KEY (org_id, org_unit_id, team)
);
CREATE TABLE fnd_temp_customer (
  fnd_temp_customer_id bigint NOT NULL,
  first_name citext,
  middle_name citext,
  last_name citext,
  name_prefix citext,
  name_suffix citext,
  name_credentials citext,
  label_name citext,
  search_name citext,
  nickname citext,
  badge_name citext,
  primary_email citext,
  primary_home_phone citext,
  primary_work_phone citext,
  company_name citext,
  address_1 citext,
  address_2 citext,
  address_3 citext,
  address_4 citext,
  city citext,
  state citext,
  postal_code citext,
  country_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  relationship_type_code citext,
  address_type_code citext,
  PRIMARY KEY (fnd_temp_customer_id)
);
CREATE TABLE fgl_account_master (
  org_id citext NOT NULL,
  account citext NOT NULL,
  description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  account_class_code citext,
  account_function_code citext,
  company_number citext,
  PRIMARY KEY (org_id, account)
);
CREATE TABLE fgl_ar_account_pair (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  purpose citext,
  company_number citext,
  ar_account citext NOT NULL,
  ppl_account citext NOT NULL,
  subsystem citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, subsystem, ar_account, ppl_account)
);
CREATE TABLE fgl_account_detail (
  org_id citext NOT NULL,
  segment_no bigint NOT NULL,
  segment_value citext NOT NULL,
  segment_value_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, segment_no, segment_value)
);
CREATE TABLE fgl_account_structure (
  org_id citext NOT NULL,
  segment_no bigint NOT NULL,
  segment_start_position bigint,
  segment_length bigint,
  segment_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  company_segment_flag citext,
  gl_segment_type_code citext,
  PRIMARY KEY (org_id, segment_no)
);
CREATE TABLE fgl_cash_account (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  default_flag citext,
  default_for_web_flag citext,
  merchant_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  company_number citext,
  debit_account citext NOT NULL,
  currency_code citext,
  receipt_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, receipt_type_code, debit_account)
);
CREATE TABLE fgl_company (
  org_id citext NOT NULL,
  company_number citext NOT NULL,
  company_name citext,
  org_unit_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, company_number)
);
CREATE TABLE fgl_intercompany_account (
  org_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  external_company_number citext NOT NULL,
  company_number citext NOT NULL,
  debit_account citext,
  credit_account citext,
  PRIMARY KEY (org_id, company_number, external_company_number)
);
CREATE TABLE fgl_product_account_default (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  subsystem citext NOT NULL,
  cancellation_account citext,
  deferred_discount_account citext,
  deferred_shipping_account citext,
  discount_account citext,
  fnd_asset_account citext,
  in_kind_expense_account citext,
  space_credit_account citext,
  agency_deferred_disc_account citext,
  agency_disc_account citext,
  ar_account citext,
  ppl_account citext,
  writeoff_account citext,
  trade_for_services_account citext,
  PRIMARY KEY (org_id, org_unit_id, subsystem)
);
CREATE TABLE fgl_revenue_account_pair (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  system_default_flag citext,
  active_flag citext,
  deferred_account citext NOT NULL,
  deferred_company_account citext,
  revenue_account citext NOT NULL,
  revenue_company_account citext,
  subsystem citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, subsystem, revenue_account, deferred_account)
);
CREATE TABLE fgl_shipping_account (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ship_via_code citext NOT NULL,
  company_number citext NOT NULL,
  deferred_shipping_account citext,
  shipping_revenue_account citext,
  subsystem citext NOT NULL,
  packing_slip_group_by citext,
  PRIMARY KEY (org_id, org_unit_id, company_number, subsystem, ship_via_code, effective_begin_date)
);
CREATE TABLE fgl_system_account (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  external_payable_account citext,
  company_number citext NOT NULL,
  currency_corr_account citext,
  payable_account citext,
  rcpt_transfer_account citext,
  unapplied_receipt_account citext,
  unearned_income_account citext,
  PRIMARY KEY (org_id, org_unit_id, company_number)
);
CREATE TABLE inv610_mapping_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  warehouse_id citext NOT NULL,
  sequence_number numeric(18,4) NOT NULL,
  field_name_code citext,
  field_length numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, warehouse_id, sequence_number)
);
CREATE TABLE inv610_mapping_master (
  fixed_field_length numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  warehouse_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  org_id citext NOT NULL,
  file_format_code citext,
  delimiter_code citext,
  enclosed_by_code citext,
  date_format_code citext,
  PRIMARY KEY (org_id, org_unit_id, warehouse_id)
);
CREATE TABLE inv610_shipvia_mapping (
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  warehouse_id citext NOT NULL,
  vendor_ship_via_code citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  personify_shipvia_code citext,
  PRIMARY KEY (org_id, org_unit_id, warehouse_id, vendor_ship_via_code)
);
CREATE TABLE inv610_upload (
  trs_job_id bigint NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  parent_product citext,
  product_code citext,
  order_qty bigint,
  ship_date timestamp,
  tracking_no citext,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  error_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ship_via_code citext,
  record_status_code citext,
  PRIMARY KEY (trs_job_id, order_no, order_line_no)
);
CREATE TABLE inv_product_detail (
  product_id bigint NOT NULL,
  priority_seq integer,
  org_id citext,
  org_unit_id citext,
  on_books_qty bigint,
  shipped_no_inv_qty bigint,
  on_shelf_qty bigint,
  committed_wps_qty bigint,
  committed_nops_qty bigint,
  available_qty bigint,
  backordered_qty bigint,
  adjusted_qty bigint,
  backorder_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  warehouse_id citext NOT NULL,
  bin_location citext NOT NULL,
  include_on_packing_slip_flag citext,
  PRIMARY KEY (product_id, warehouse_id, bin_location)
);
CREATE TABLE inv_product (
  product_id bigint NOT NULL,
  isbn citext,
  inventoried_flag citext,
  allow_backorders_flag citext,
  unit_weight numeric(18,4),
  average_unit_cost numeric(18,4),
  cost_date timestamp,
  reorder_level bigint,
  reorder_qty bigint,
  vendor_mast_cust citext,
  vendor_sub_cust integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  next_inventory_receipt_date timestamp,
  average_unit_cost_extended numeric(18,4),
  limited_qty_threshold integer,
  web_display_out_of_stock_flag citext,
  preorder_available_date timestamp,
  cost_method_code citext,
  cogs_account citext,
  inventory_account citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE inv_txn (
  inv_txn_no bigint NOT NULL,
  product_id bigint,
  parent_product citext,
  product_code citext,
  txn_date timestamp,
  vendor_mast_cust citext,
  vendor_sub_cust integer,
  vendor_reference_number citext,
  po_number citext,
  order_no citext,
  txn_qty bigint,
  unit_cost numeric(18,4),
  total_cost numeric(18,4),
  current_average_cost numeric(18,4),
  current_total_inventory_qty bigint,
  new_average_cost numeric(18,4),
  comments citext,
  org_id citext,
  org_unit_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  order_line_no integer,
  bin_location citext,
  warehouse_id citext,
  txn_type_code citext,
  adjustment_code citext,
  ship_via_code citext,
  PRIMARY KEY (inv_txn_no)
);
CREATE TABLE lck_holding_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  batch citext NOT NULL,
  file_id bigint NOT NULL,
  bank_seq integer NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  order_no citext,
  order_line_no integer,
  base_amount numeric(18,4),
  actual_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  receipt_reference citext,
  cc_expiration_date timestamp,
  cc_authorization citext,
  post_date timestamp,
  receipt_no bigint,
  error_message citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  invoice_no citext,
  auth_reference citext,
  receipt_type_code citext,
  status_code citext,
  currency_code citext,
  PRIMARY KEY (org_id, org_unit_id, batch, file_id, bank_seq)
);
CREATE TABLE lck_holding_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  batch citext NOT NULL,
  file_id bigint NOT NULL,
  file_name citext,
  calculated_count bigint,
  base_calculated_amount numeric(18,4),
  actual_calculated_amount numeric(18,4),
  posted_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  donation_parent_product citext,
  donation_product_code citext,
  donation_rate_structure citext,
  donation_rate_code citext,
  PRIMARY KEY (org_id, org_unit_id, batch, file_id)
);
CREATE TABLE lck_map_detail (
  map_id citext NOT NULL,
  field_name citext NOT NULL,
  start_position integer,
  end_position integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  constant_value citext,
  record_type_code citext NOT NULL,
  map_type_code citext,
  target_table citext NOT NULL,
  target_column citext NOT NULL,
  PRIMARY KEY (map_id, record_type_code, target_table, field_name, target_column)
);
CREATE TABLE lck_map_master (
  map_id citext NOT NULL,
  org_id citext,
  org_unit_id citext,
  identifier citext,
  start_position integer,
  end_position integer,
  valid_flag citext,
  complex_file_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  record_type_code citext NOT NULL,
  PRIMARY KEY (map_id, record_type_code)
);
CREATE TABLE lck_map_receipt_type (
  map_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  bank_receipt_type citext NOT NULL,
  record_type_code citext NOT NULL,
  receipt_type_code citext,
  PRIMARY KEY (map_id, record_type_code, bank_receipt_type)
);
CREATE TABLE lck_map (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  map_id citext NOT NULL,
  complex_file_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, map_id)
);
CREATE TABLE lck_parameter (
  org_unit_id citext NOT NULL,
  org_id citext NOT NULL,
  auto_create_batch_flag citext,
  auto_post_batch_flag citext,
  allow_addition_flag citext,
  debit_account citext,
  pay_old_order_flag citext,
  unapplied_receipt_flag citext,
  pay_above_balance_flag citext,
  input_file_path citext,
  hdr_lines_to_ignore integer,
  create_posted_receipt_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  currency_decimal_point_flag citext,
  receipt_type_code citext,
  date_format_code citext,
  currency_code citext,
  PRIMARY KEY (org_unit_id, org_id)
);
CREATE TABLE lck_receipt_dist (
  batch citext NOT NULL,
  file_id bigint NOT NULL,
  bank_seq integer NOT NULL,
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  receipt_amount numeric(18,4),
  receipt_no bigint,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  addoper citext,
  actual_receipt_amount numeric(18,4),
  PRIMARY KEY (batch, file_id, bank_seq, order_no, order_line_no, org_id, org_unit_id)
);
CREATE TABLE mkt_email_column (
  column_key citext NOT NULL,
  table_name citext,
  column_name citext,
  test_data citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  PRIMARY KEY (column_key)
);
CREATE TABLE mkt_email_message (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  email_subject citext,
  email_body citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  email_message_code citext NOT NULL,
  email_body_api_compatible citext,
  email_format_code citext,
  PRIMARY KEY (org_id, org_unit_id, email_message_code)
);
CREATE TABLE mkt_list_detail (
  mkt_list_detail_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  prospect_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  unlimited_use_flag citext,
  mail_use_flag citext,
  mail_use_number integer,
  phone_use_flag citext,
  phone_use_number integer,
  fax_use_flag citext,
  fax_use_number integer,
  email_use_flag citext,
  email_use_number integer,
  combined_use_flag citext,
  combined_use_number integer,
  list_serv_delete_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_code citext,
  original_list_code citext,
  customer_type_code citext,
  original_source_code citext,
  PRIMARY KEY (mkt_list_detail_id)
);
CREATE TABLE mkt_list_map_detail (
  source_field_order integer,
  fixed_start_position integer,
  fixed_end_position integer,
  fixed_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_category citext NOT NULL,
  list_source_code citext NOT NULL,
  target_column citext NOT NULL,
  mkt_map_function_id citext,
  target_api_property_name citext,
  PRIMARY KEY (list_source_code, list_category, target_column)
);
CREATE TABLE mkt_list_map_master (
  address_dup_check_flag citext,
  ignore_header_flag citext,
  active_flag citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_category citext NOT NULL,
  list_source_code citext NOT NULL,
  file_format_code citext,
  delimiter_code citext,
  enclosed_by_code citext,
  list_record_type_code citext,
  indiv_customer_class_code citext,
  indiv_customer_status_code citext,
  comp_customer_class_code citext,
  comp_customer_status_code citext,
  date_format_code citext,
  relationship_type citext,
  relationship_code citext,
  reciprocal_code citext,
  prospect_dup_check_api_property citext,
  customer_dup_check_api_property citext,
  prospect_dup_check_field citext,
  customer_dup_check_field citext,
  PRIMARY KEY (list_source_code, list_category)
);
CREATE TABLE mkt_list_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  list_cost numeric(18,4),
  list_creation_date timestamp,
  list_expiration_date timestamp,
  exclude_removal_flag citext,
  records_uploaded bigint,
  records_rejected bigint,
  customers_referenced bigint,
  prospects_referenced bigint,
  new_prospects_added bigint,
  removals_rejected bigint,
  mail_use_flag citext,
  mail_use_number integer,
  phone_use_flag citext,
  phone_use_number integer,
  fax_use_flag citext,
  fax_use_number integer,
  email_use_flag citext,
  email_use_number integer,
  combined_use_flag citext,
  combined_use_number integer,
  comments citext,
  usage_exhausted_flag citext,
  list_deleted_flag citext,
  list_deleted_date timestamp,
  list_deleted_operator citext,
  list_file_path citext,
  list_query_name citext,
  submitted_job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_code citext NOT NULL,
  list_category citext,
  send_to_lyris_flag citext,
  list_owner citext,
  lyris_segment_flag citext,
  lyris_segment_name citext,
  query_customer_field citext,
  promotional_communication_list_flag citext,
  member_only_flag citext,
  da_query_category citext,
  bo_query_name citext,
  bo_parent_folder citext,
  households_referenced bigint,
  excluded_product_id bigint,
  excluded_campaign_fund_appeal citext,
  creation_method_code citext,
  list_source_code citext,
  department_code citext,
  campaign_code citext,
  usage_limit_code citext,
  regeneration_frequency_code citext,
  lyris_template citext,
  communication_purpose_code citext,
  opt_in_interest_area_code citext,
  opt_in_processing_code citext,
  list_subject_code citext,
  household_inclusion_rule_code citext,
  exclusion_order_type_code citext,
  exclusion_order_object_code citext,
  exclusion_timeframe_code citext,
  opt_in_interest_area_subcode citext,
  PRIMARY KEY (org_id, org_unit_id, list_code)
);
CREATE TABLE mkt_list_serve_history (
  mkt_list_serve_history_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  email_date timestamp,
  recipient_count bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  list_code citext,
  PRIMARY KEY (mkt_list_serve_history_id)
);
CREATE TABLE mkt_mail_broadcast (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  key_code citext NOT NULL,
  broadcast_billing_code citext,
  broadcast_startdate timestamp,
  alt_fax_file citext,
  fax_cover_sheet citext,
  fax_global_header citext,
  fax_from_field_1 citext,
  fax_from_field_2 citext,
  fax_from_field_3 citext,
  fax_from_field_4 citext,
  fax_from_field_5 citext,
  fax_to_field_1 citext,
  fax_to_field_2 citext,
  fax_to_field_3 citext,
  fax_to_field_4 citext,
  fax_to_field_5 citext,
  voicemail_startdate timestamp,
  recipientstimezone_flag citext,
  wave_live_file citext,
  ttst_live_file citext,
  ttst_voicemail_file citext,
  attach_wave_file citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  wave_voicemail_file citext,
  app_broadcast_comm_id bigint,
  fax_cover_sheet_code citext,
  fax_from_api_property_name1 citext,
  fax_from_api_property_name2 citext,
  fax_from_api_property_name3 citext,
  fax_from_api_property_name4 citext,
  fax_from_api_property_name5 citext,
  fax_to_api_property_name5 citext,
  fax_to_api_property_name4 citext,
  fax_to_api_property_name3 citext,
  fax_to_api_property_name2 citext,
  fax_to_api_property_name1 citext,
  PRIMARY KEY (org_id, org_unit_id, key_code)
);
CREATE TABLE mkt_mail_detail (
  mkt_mail_detail_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  key_code citext,
  prospect_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  contacted_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  market_code citext,
  list_code citext,
  contact_method_code citext,
  PRIMARY KEY (mkt_mail_detail_id)
);
CREATE TABLE mkt_mail_fax_comment (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  field_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  key_code citext NOT NULL,
  field_name citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, key_code, field_name)
);
CREATE TABLE mkt_mail_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  key_code citext NOT NULL,
  description citext,
  process_date timestamp,
  mail_date timestamp,
  email_control_order integer,
  fax_control_order integer,
  merge_control_order integer,
  label_control_order integer,
  telemarket_flag citext,
  records_processed bigint,
  email_processed bigint,
  fax_processed bigint,
  phone_processed bigint,
  merge_processed bigint,
  label_processed bigint,
  exclude_dup_market_flag citext,
  follow_list_rules_flag citext,
  merge_file_path citext,
  senders_email_address citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  phone_control_order integer,
  create_activity_flag citext,
  list_code citext,
  market_code citext,
  assigned_to citext,
  email_message_code citext,
  attachment_file_path citext,
  lyris_segment_name citext,
  lyris_segment_flag citext,
  exclude_do_not_call_flag citext,
  display_name citext,
  standard_letter_id citext,
  email_message_template citext,
  appeal_activity_code citext,
  label_format_code citext,
  lyris_template citext,
  subsystem citext,
  send_mode citext,
  department citext,
  appeal citext,
  fund citext,
  campaign citext,
  list_destination citext,
  call_topic_code citext,
  call_topic_subcode citext,
  PRIMARY KEY (org_id, org_unit_id, key_code)
);
CREATE TABLE mkt_map_function (
  mkt_map_function_id citext NOT NULL,
  description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  map_function_type_code citext,
  subsystem citext,
  type citext,
  PRIMARY KEY (mkt_map_function_id)
);
CREATE TABLE mkt_map_function_detail (
  mkt_map_function_detail_id bigint NOT NULL,
  mkt_map_function_id citext,
  source_data citext,
  source_low_value numeric(18,4),
  source_high_value numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  mapped_value citext,
  PRIMARY KEY (mkt_map_function_detail_id)
);
CREATE TABLE mkt_market_detail (
  mkt_market_detail_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  market_code citext,
  subsystem citext,
  PRIMARY KEY (mkt_market_detail_id)
);
CREATE TABLE mkt_market_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  market_date timestamp,
  agency_mast_cust citext,
  agency_sub_cust integer,
  marketing_cost numeric(18,4),
  active_flag citext,
  valid_from timestamp,
  valid_to timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  market_code citext NOT NULL,
  qualifies_for_free_shipping_flag citext,
  free_shipping_id citext,
  campaign_code citext,
  department_code citext,
  promotion_code citext,
  PRIMARY KEY (org_id, org_unit_id, market_code)
);
CREATE TABLE mkt_prospect_activity (
  prospect_activity_id bigint NOT NULL,
  prospect_id citext,
  activity_date timestamp,
  activity_text citext,
  topic citext,
  followup_date timestamp,
  key_code citext,
  resolved_flag citext,
  attached_file citext,
  priority numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  subsystem citext,
  activity_code citext,
  activity_sub_code citext,
  sub_topic citext,
  list_code citext,
  PRIMARY KEY (prospect_activity_id)
);
CREATE TABLE mkt_prospect (
  prospect_id citext NOT NULL,
  search_name citext,
  label_name citext,
  first_name citext,
  middle_name citext,
  last_name citext,
  company_mast_cust citext,
  company_sub_cust integer,
  company_name citext,
  attention_line citext,
  personal_line citext,
  job_title citext,
  mail_stop citext,
  formatted_detail citext,
  address_1 citext,
  address_2 citext,
  address_3 citext,
  address_4 citext,
  city citext,
  state citext,
  postal_code citext,
  country_descr citext,
  county citext,
  formatted_address citext,
  address_status_change_date timestamp,
  postal_carrier_route citext,
  postal_delivery_point citext,
  congressional_district citext,
  home_phone citext,
  office_phone citext,
  fax citext,
  email citext,
  revenue bigint,
  staff_size bigint,
  allow_solicitation_flag citext,
  solicitation_removal_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ssn citext,
  name_credentials citext,
  list_code citext,
  fips_county_number citext,
  us_lot_code citext,
  us_lot_sequence citext,
  us_lot_hex citext,
  dpv_footnote_code citext,
  customer_class_code citext,
  customer_status_code citext,
  address_type_code citext,
  address_status_code citext,
  postal_override_code citext,
  postal_error_code citext,
  job_function_code citext,
  revenue_range_code citext,
  staff_range_code citext,
  record_type citext,
  name_prefix citext,
  name_suffix citext,
  rdi citext,
  dpv_status_code citext,
  dpv_cmra_code citext,
  country_code citext,
  original_source_code citext,
  PRIMARY KEY (prospect_id)
);
CREATE TABLE mkt_related_list (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  exclusion_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  list_code citext NOT NULL,
  related_list_code citext NOT NULL,
  PRIMARY KEY (list_code, related_list_code, org_id, org_unit_id)
);
CREATE TABLE mtg_badge_config_detail (
  mtg_badge_config_detail_id bigint NOT NULL,
  mtg_badge_config_master_id bigint,
  delimiter citext,
  required_flag citext,
  display_on_web_flag citext,
  display_for_international_only_flag citext,
  bold_flag citext,
  italics_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  field_caption_on_screen citext,
  badge_field_code citext,
  line_number_code citext,
  position_code citext,
  font_size_code citext,
  font_type_code citext,
  PRIMARY KEY (mtg_badge_config_detail_id)
);
CREATE TABLE mtg_badge_config_master (
  mtg_badge_config_master_id bigint NOT NULL,
  badge_configuration_code citext,
  badge_descr citext,
  default_flag citext,
  display_logo_flag citext,
  display_registrant_photo_flag citext,
  display_badge_on_web_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  badge_format citext,
  badge_size_code citext,
  PRIMARY KEY (mtg_badge_config_master_id)
);
CREATE TABLE mtg_facility_room (
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  description citext,
  length integer,
  width integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  facility_room_id citext NOT NULL,
  default_setup_time integer,
  default_breakdown_time integer,
  fac_enforce_conflict_checking_flag citext,
  room_type_code citext,
  PRIMARY KEY (facility_mast_cust, facility_sub_cust, facility_room_id)
);
CREATE TABLE mtg_parent_product_track (
  product_id bigint NOT NULL,
  session_summary citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  session_track_code citext NOT NULL,
  PRIMARY KEY (product_id, session_track_code)
);
CREATE TABLE mtg_product_location (
  product_id bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  primary_location_flag citext,
  location citext,
  PRIMARY KEY (product_id, master_customer_id, sub_customer_id)
);
CREATE TABLE mtg_product (
  product_id bigint NOT NULL,
  start_date timestamp,
  end_date timestamp,
  tolerance_before integer,
  tolerance_after integer,
  last_registration_date timestamp,
  last_refund_date timestamp,
  capacity integer,
  registrations integer,
  fill_date timestamp,
  wait_list_capacity integer,
  wait_list_registrations integer,
  max_tickets integer,
  coordinator citext,
  committee citext,
  multi_day_id citext,
  repeated_event_id citext,
  allow_session_conflict_flag citext,
  enforce_master_block_flag citext,
  enforce_inventory_flag citext,
  facility_mast_cust citext,
  facility_sub_cust integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  include_in_program_flag citext,
  mtg_length integer,
  multi_day_flag citext,
  parent_product_id bigint,
  min_required_registrations integer,
  allow_capacity_override_flag citext,
  enable_hotel_reservation_flag citext,
  hotel_reservation_event_id citext,
  registrant_type_source citext,
  default_registrant_type_source citext,
  attendance_default_flag citext,
  location citext,
  limited_seats_threshold integer,
  display_emergency_contact_info_flag citext,
  display_special_needs_control_flag citext,
  create_session_detail_page_flag citext,
  daily_flag citext,
  available_for_all_daily_rates_flag citext,
  twitter_hashtag citext,
  web_display_registrant_contact_info_flag citext,
  repeating_flag citext,
  max_registrant_registrations integer,
  repeating_root_product_id bigint,
  allow_registration_of_others_flag citext,
  invite_only_flag citext,
  session_track_code citext,
  time_zone_code citext,
  event_format_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE mtg_requirement_actual (
  mtg_requirement_actual_id bigint NOT NULL,
  product_id bigint,
  vendor_mast_cust citext,
  vendor_sub_cust integer,
  start_date timestamp,
  end_date timestamp,
  used_qty bigint,
  cost numeric(18,4),
  staff_mast_cust citext,
  staff_sub_cust integer,
  staff_name citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  requirement_code citext,
  requirement_subcode citext,
  requirement_status_code citext,
  currency_code citext,
  PRIMARY KEY (mtg_requirement_actual_id)
);
CREATE TABLE mtg_requirement_inventory (
  mtg_requirement_inventory_id bigint NOT NULL,
  product_id bigint,
  vendor_mast_cust citext,
  vendor_sub_cust integer,
  reqd_start_date timestamp,
  reqd_end_date timestamp,
  reqd_qty bigint,
  enforce_inventory_flag citext,
  cost numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  requirement_code citext,
  requirement_subcode citext,
  requirement_status_code citext,
  currency_code citext,
  PRIMARY KEY (mtg_requirement_inventory_id)
);
CREATE TABLE mtg_room_capacity (
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  capacity integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  facility_room_id citext NOT NULL,
  configuration_code citext NOT NULL,
  PRIMARY KEY (facility_mast_cust, facility_sub_cust, facility_room_id, configuration_code)
);
CREATE TABLE mtg_room_cost (
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  cost numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  facility_room_id citext NOT NULL,
  configuration_code citext NOT NULL,
  currency_code citext,
  PRIMARY KEY (facility_mast_cust, facility_sub_cust, facility_room_id, configuration_code, effective_begin_date)
);
CREATE TABLE mtg_room_schedule_detail (
  facility_mast_cust citext,
  facility_sub_cust integer,
  start_date timestamp,
  end_date timestamp,
  product_id bigint,
  setup_time integer,
  breakdown_time integer,
  cost numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  comments citext,
  description citext,
  parent_product_id bigint,
  mtg_room_schedule_detail_id bigint NOT NULL,
  configuration_code citext,
  facility_room_id citext,
  PRIMARY KEY (mtg_room_schedule_detail_id)
);
CREATE TABLE mtg_room_schedule_master (
  facility_mast_cust citext,
  facility_sub_cust integer,
  start_date timestamp,
  end_date timestamp,
  product_id bigint,
  setup_time integer,
  breakdown_time integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  order_no citext,
  order_line_no integer,
  contact_phone citext,
  comments citext,
  requirements_text citext,
  primary_contact citext,
  description citext,
  expected_attendance numeric(18,4),
  mtg_schedule_parameter_id bigint,
  reservation_id bigint,
  multi_day_event_flag citext,
  contact_email citext,
  schedule_source_code citext,
  mtg_room_schedule_master_id bigint NOT NULL,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  primary_contact_mast_cust_id citext,
  primary_contact_sub_cust_id integer,
  org_id citext,
  org_unit_id citext,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  facility_room_id citext,
  configuration_code citext,
  room_reservation_status_code citext,
  PRIMARY KEY (mtg_room_schedule_master_id)
);
CREATE TABLE mtg_schedule_parameter (
  mtg_schedule_parameter_id bigint NOT NULL,
  reservation_id bigint,
  daily_recur_every integer,
  monthly_nth_day_num integer,
  monthly_nth_month integer,
  monthly_nth_month2 integer,
  weekly_every_nth integer,
  weekly_monday_flag citext,
  weekly_tuesday_flag citext,
  weekly_wednesday_flag citext,
  weekly_thursday_flag citext,
  weekly_friday_flag citext,
  weekly_saturday_flag citext,
  weekly_sunday_flag citext,
  multiday_start_date timestamp,
  multiday_end_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recurrence_pattern citext,
  daily_recur_method citext,
  monthly_recur_method citext,
  monthly_nth_code citext,
  monthly_nth_day_code citext,
  PRIMARY KEY (mtg_schedule_parameter_id)
);
CREATE TABLE mtg_session_product_track (
  product_id bigint NOT NULL,
  parent_product_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  session_track_code citext NOT NULL,
  PRIMARY KEY (product_id, session_track_code)
);
CREATE TABLE mbr900_fulfillment_status (
  trs_job_id bigint NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  concurrency_id bigint DEFAULT 0,
  fulfill_status_code_old citext,
  fulfill_status_code_new citext,
  PRIMARY KEY (trs_job_id, order_no, order_line_no)
);
CREATE TABLE mbr_count (
  product_id bigint NOT NULL,
  count_date timestamp NOT NULL,
  org_id citext,
  org_unit_id citext,
  subgroup_mast_cust citext,
  subgroup_sub_cust integer,
  level1 citext,
  level2 citext,
  level3 citext,
  descr citext,
  parent_product citext,
  product_code citext,
  proforma_count bigint,
  active_count bigint,
  new_count bigint,
  renewed_count bigint,
  cancelled_count bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  continuing_count bigint,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  transferred_in_count bigint,
  transferred_out_count bigint,
  member_group citext,
  PRIMARY KEY (product_id, count_date)
);
CREATE TABLE mbr_dir_setup_detail_section (
  mbr_dir_setup_detail_section_id bigint,
  mbr_dir_setup_id bigint,
  table_index integer,
  section_title citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  sort_order integer,
  table_name citext,
  relationship_type_code citext
);
CREATE TABLE mbr_dir_setup_detail_section_detail (
  mbr_dir_setup_detail_section_detail_id bigint NOT NULL,
  mbr_dir_setup_id bigint,
  mbr_dir_setup_detail_section_id bigint,
  column_name citext,
  display_in_results_flag citext,
  caption_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  sort_order integer,
  appears_in_page_header_flag citext,
  PRIMARY KEY (mbr_dir_setup_detail_section_detail_id)
);
CREATE TABLE mbr_dir_setup (
  mbr_dir_setup_id bigint NOT NULL,
  directory_title citext,
  search_sp_name citext,
  detail_sp_name citext,
  ghost_text citext,
  gobutton_text citext,
  max_results_per_search integer,
  location_search_flag citext,
  include_search_options_flag citext,
  auto_search_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  encrypt_query_string_flag citext,
  directory_code citext,
  directory_description citext,
  no_results_message_text citext,
  org_id citext,
  org_unit_id citext,
  publish_to_web_flag citext,
  limit_access_flag citext,
  access_limit_window bigint,
  access_limit_count integer,
  access_denied_error_message citext,
  PRIMARY KEY (mbr_dir_setup_id)
);
CREATE TABLE mbr_dir_setup_result (
  mbr_dir_setup_result_id bigint NOT NULL,
  mbr_dir_setup_id bigint,
  column_name citext,
  column_caption citext,
  include_in_query_string_flag citext,
  query_string_parameter_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  display_in_results_flag citext,
  sort_order integer,
  PRIMARY KEY (mbr_dir_setup_result_id)
);
CREATE TABLE mbr_dir_setup_search (
  mbr_dir_setup_search_id bigint NOT NULL,
  mbr_dir_setup_id bigint,
  parameter_name citext,
  caption_text citext,
  advanced_filter_flag citext,
  allow_multiple_selections_flag citext,
  data_source_text citext,
  prefilter_flag citext,
  prefilter_value citext,
  prefilter_query_string citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  sort_order integer,
  display_by_default integer,
  data_source_code citext,
  PRIMARY KEY (mbr_dir_setup_search_id)
);
CREATE TABLE mbr_dues_schedule_detail_associate (
  schedule_id citext NOT NULL,
  basis_from numeric(18,4) NOT NULL,
  org_id citext,
  org_unit_id citext,
  associates_allowed integer,
  create_cac_order_line_flag citext,
  cac_parent_product citext,
  cac_product_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  associate_class_code citext NOT NULL,
  cac_rate_structure citext,
  PRIMARY KEY (schedule_id, basis_from, associate_class_code)
);
CREATE TABLE mbr_dues_schedule_detail (
  schedule_id citext NOT NULL,
  basis_from numeric(18,4) NOT NULL,
  org_id citext,
  org_unit_id citext,
  basis_to numeric(18,4),
  dues_amount numeric(18,4),
  min_amount numeric(18,4),
  max_amount numeric(18,4),
  writeoff_tolerance numeric(18,4),
  associates_allowed integer,
  percentage numeric(18,4),
  cumulative_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (schedule_id, basis_from)
);
CREATE TABLE mbr_dues_schedule (
  schedule_id citext NOT NULL,
  org_id citext,
  org_unit_id citext,
  description citext,
  active_flag citext,
  limit_associates_flag citext,
  default_associates_allowed integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  basis_category_code citext,
  basis_type_code citext,
  schedule_approach_code citext,
  PRIMARY KEY (schedule_id)
);
CREATE TABLE mbr_group_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  level1 citext NOT NULL,
  descr citext,
  active_flag citext,
  primary_flag citext,
  include_zip_links_flag citext,
  zip_linked_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  member_group citext NOT NULL,
  record_type_code citext,
  PRIMARY KEY (org_id, org_unit_id, member_group, level1)
);
CREATE TABLE mbr_group (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  descr citext,
  active_flag citext,
  primary_flag citext,
  default_grace_months integer,
  start_date_chng_flag citext,
  end_date_chng_flag citext,
  default_prorate_amount_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  member_group citext NOT NULL,
  include_in_member_counts_flag citext,
  proration_interval_code citext,
  default_start_mask citext,
  default_end_mask citext,
  PRIMARY KEY (org_id, org_unit_id, member_group)
);
CREATE TABLE mbr_product_postal_link (
  mbr_product_postal_link_id bigint NOT NULL,
  product_id bigint,
  postal_code_from citext,
  postal_code_to citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  state citext,
  country_code citext,
  PRIMARY KEY (mbr_product_postal_link_id)
);
CREATE TABLE mbr_product (
  product_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  level1 citext,
  level2 citext,
  level3 citext,
  descr citext,
  recalculate_renewal_flag citext,
  renew_all_components_flag citext,
  subgroup_mast_cust citext,
  subgroup_sub_cust integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  include_in_count_flag citext,
  online_content_url citext,
  member_group citext,
  mbr_group citext GENERATED ALWAYS AS (member_group) STORED,
  default_end_mask citext,
  default_start_mask citext,
  associate_class_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE mbr_rate_subscription (
  product_id bigint,
  sub_product_id bigint,
  associates_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  effective_begin_date timestamp,
  effective_end_date timestamp,
  active_flag citext,
  mbr_rate_subscription_id bigint NOT NULL,
  mbr_price_allocated_to_sub_benefit numeric(18,4),
  rate_structure citext,
  rate_code citext,
  sub_rate_structure citext,
  sub_rate_code citext,
  ship_via_code citext,
  PRIMARY KEY (mbr_rate_subscription_id)
);
CREATE TABLE meta_linktable_key (
  subsystem citext NOT NULL,
  table_name citext NOT NULL,
  key_column_name citext NOT NULL,
  key_column_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (subsystem, table_name, key_column_name)
);
CREATE TABLE meta_query_view_security (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  user_group citext NOT NULL,
  view_name citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, user_group, view_name)
);
CREATE TABLE meta_required_field (
  application citext NOT NULL,
  section_name citext NOT NULL,
  control_name citext NOT NULL,
  assoc_label_name citext,
  required_for_add_flag citext,
  required_for_edit_flag citext,
  locked_for_add_flag citext,
  locked_for_edit_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (application, section_name, control_name)
);
CREATE TABLE meta_table (
  table_name citext NOT NULL,
  table_descr citext,
  system_flag citext,
  one_to_many_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  link_subsystem citext,
  link_table_name citext,
  PRIMARY KEY (table_name, submitted_flag)
);
CREATE TABLE meta_column (
  table_name citext NOT NULL,
  column_name citext NOT NULL,
  column_caption citext,
  system_flag citext,
  column_size integer,
  column_precision integer,
  required_flag citext,
  list_sql citext,
  display_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  pk_flag citext,
  api_name citext,
  datatype_code citext,
  controltype_code citext,
  PRIMARY KEY (table_name, column_name, submitted_flag)
);
CREATE TABLE meta_db_change_history (
  meta_db_change_history_id bigint NOT NULL,
  table_name citext,
  column_name citext,
  old_column_type citext,
  old_column_size integer,
  old_column_precision integer,
  old_column_required citext,
  new_column_type citext,
  new_column_size integer,
  new_column_precision integer,
  new_column_required citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (meta_db_change_history_id)
);
CREATE TABLE meta_control_event (
  form_name citext NOT NULL,
  control_name citext NOT NULL,
  control_index integer NOT NULL,
  parent_form citext NOT NULL,
  controlevent_code citext NOT NULL,
  event_script citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  PRIMARY KEY (form_name, control_name, control_index, parent_form, controlevent_code, submitted_flag)
);
CREATE TABLE meta_form_control (
  form_name citext NOT NULL,
  control_name citext NOT NULL,
  control_index integer NOT NULL,
  parent_form citext NOT NULL,
  table_name citext,
  column_name citext,
  control_caption citext,
  control_parent citext,
  control_left integer,
  control_top integer,
  control_height integer,
  control_width integer,
  system_flag citext,
  script_allowed_flag citext,
  visible_flag citext,
  font_name citext,
  font_size integer,
  color bigint,
  font_italic_flag citext,
  font_bold_flag citext,
  tab_index integer,
  form_to_launch citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  extd_ctrl_property_1 citext,
  extd_ctrl_property_2 citext,
  extd_ctrl_property_3 citext,
  extd_ctrl_property_4 citext,
  extd_ctrl_property_5 citext,
  extd_ctrl_property_6 citext,
  submitted_flag citext NOT NULL,
  controltype_code citext,
  alignment_code citext,
  validation_code citext,
  PRIMARY KEY (form_name, control_name, control_index, parent_form, submitted_flag)
);
CREATE TABLE meta_form_event (
  form_name citext NOT NULL,
  parent_form citext NOT NULL,
  event_script citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  formevent_code citext NOT NULL,
  PRIMARY KEY (form_name, parent_form, formevent_code, submitted_flag)
);
CREATE TABLE meta_form (
  form_name citext NOT NULL,
  form_caption citext,
  system_flag citext,
  table_name citext,
  form_width integer,
  form_height integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  form_modified_flag citext,
  PRIMARY KEY (form_name, submitted_flag)
);
CREATE TABLE meta_grid_column (
  form_name citext NOT NULL,
  control_name citext NOT NULL,
  control_index integer NOT NULL,
  parent_form citext NOT NULL,
  column_name citext NOT NULL,
  column_caption citext,
  display_order integer,
  display_width integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  visible_flag citext,
  alignment_code citext,
  PRIMARY KEY (form_name, control_name, control_index, parent_form, column_name, submitted_flag)
);
CREATE TABLE meta_linktable (
  subsystem citext NOT NULL,
  table_name citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (subsystem, table_name)
);
CREATE TABLE meta_query_view_column (
  view_name citext NOT NULL,
  column_name citext NOT NULL,
  column_caption citext,
  display_required_flag citext,
  column_size integer,
  display_order integer,
  query_order integer,
  list_sql citext,
  default_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  search_view_name citext,
  search_view_column citext,
  datatype_code citext,
  controltype_code citext,
  operator_code citext,
  convert_case_code citext,
  PRIMARY KEY (view_name, column_name)
);
CREATE TABLE meta_query_view (
  view_name citext NOT NULL,
  view_caption citext,
  system_flag citext,
  description citext,
  query_error_level integer,
  query_warning_level integer,
  search_error_level integer,
  search_warning_level integer,
  available_for_query_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  public_flag citext,
  PRIMARY KEY (view_name)
);
CREATE TABLE meta_saved_query_detail (
  query_name citext NOT NULL,
  view_name citext NOT NULL,
  column_name citext NOT NULL,
  display_order integer,
  filter_data citext,
  query_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  operator_code citext,
  PRIMARY KEY (query_name, view_name, column_name)
);
CREATE TABLE meta_saved_query (
  query_name citext NOT NULL,
  view_name citext,
  description citext,
  generated_sql citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  query_category_code citext,
  bo_query_name citext,
  bo_parent_folder citext,
  PRIMARY KEY (query_name)
);
CREATE TABLE meta_validation_query (
  meta_validation_query_id bigint NOT NULL,
  column_name citext,
  filter_data citext,
  query_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  validation_code citext,
  operator_code citext,
  connector_code citext,
  PRIMARY KEY (meta_validation_query_id, submitted_flag)
);
CREATE TABLE meta_validation_display (
  column_name citext NOT NULL,
  display_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  validation_code citext NOT NULL,
  PRIMARY KEY (validation_code, column_name, submitted_flag)
);
CREATE TABLE meta_validation_master (
  validation_descr citext,
  table_view_name citext,
  generated_sql citext,
  range_low numeric(18,4),
  range_high numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  submitted_flag citext NOT NULL,
  validation_code citext NOT NULL,
  validation_type_code citext,
  PRIMARY KEY (validation_code, submitted_flag)
);
CREATE TABLE aud_master_detail_table (
  table_name citext NOT NULL,
  detail_table citext NOT NULL,
  caption citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (table_name, detail_table)
);
CREATE TABLE aud_master_table (
  table_name citext NOT NULL,
  caption citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  moddoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (table_name)
);
CREATE TABLE bpa_add_drop (
  trs_job_id bigint NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  issue_seq bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  add_drop citext NOT NULL,
  issue_date timestamp,
  label_name citext,
  address_1 citext,
  city citext,
  postal_code citext,
  issue_start_date timestamp,
  issue_end_date timestamp,
  copies bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  state citext,
  PRIMARY KEY (trs_job_id, org_id, org_unit_id, publication, statement_date, issue_seq, master_customer_id, sub_customer_id, add_drop)
);
CREATE TABLE bpa_paragraph_10 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  issue_date timestamp NOT NULL,
  average_annual_order_price numeric(18,4),
  issues_per_year numeric(18,4),
  renewal_rate_paid_subscribers numeric(18,4),
  job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, issue_date)
);
CREATE TABLE bpa_paragraph_1_2 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  issue_seq bigint NOT NULL,
  issue_date timestamp,
  job_id numeric(18,4),
  qnp_removals numeric(18,4),
  qnp_additions numeric(18,4),
  qnp_individual numeric(18,4),
  qnp_member_benefit numeric(18,4),
  qnp_multicopy_sameaddress numeric(18,4),
  qnp_singlecopy numeric(18,4),
  qp_removals numeric(18,4),
  qp_additions numeric(18,4),
  qp_individual numeric(18,4),
  qp_sponsored_individually numeric(18,4),
  qp_member_benefit numeric(18,4),
  qp_multicopy_sameaddress numeric(18,4),
  qp_singlecopy numeric(18,4),
  nq_advertiser_agency numeric(18,4),
  nq_rotated_occasional numeric(18,4),
  nq_tradeshow_convention numeric(18,4),
  nq_all_others numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, issue_seq)
);
CREATE TABLE bpa_paragraph_3a (
  org_id citext,
  org_unit_id citext,
  publication citext,
  statement_date timestamp,
  issue_seq bigint,
  primary_code_desc citext,
  issue_date timestamp,
  primary_desc citext,
  secondary_code_desc citext,
  secondary_desc citext,
  job_id bigint,
  total_qualified numeric(18,4),
  percent_total_qualified numeric(18,4),
  qualified_non_paid numeric(18,4),
  qualified_paid numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0
);
CREATE TABLE bpa_paragraph_3b (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  issue_seq bigint NOT NULL,
  qualified_within_1yr numeric(18,4),
  qualified_within_2yr numeric(18,4),
  qualified_within_3yr numeric(18,4),
  total_qualified_paid numeric(18,4),
  total_qualified_non_paid numeric(18,4),
  qualification_source citext,
  issue_date timestamp,
  job_id bigint,
  row_no numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  qualification_method_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, issue_seq, qualification_method_code)
);
CREATE TABLE bpa_paragraph_3c (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  issue_seq bigint NOT NULL,
  job_id bigint,
  issue_date timestamp,
  qualified_paid numeric(18,4),
  qualified_non_paid numeric(18,4),
  total_qualified numeric(18,4),
  row_no numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  address_analysis_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, issue_seq, address_analysis_code)
);
CREATE TABLE bpa_paragraph_4 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  issue_seq bigint NOT NULL,
  job_id bigint,
  row_no numeric(18,4) NOT NULL,
  issue_date timestamp,
  qualified_paid numeric(18,4),
  region_sub_code_description citext,
  qualified_non_paid numeric(18,4),
  total_qualified numeric(18,4),
  single_copy numeric(18,4),
  region_code_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  audit_region_break_code citext,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, issue_seq, row_no)
);
CREATE TABLE bpa_paragraph_5 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  row_no numeric(18,4) NOT NULL,
  price_description citext,
  total numeric(18,4),
  percentage numeric(18,4),
  job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, row_no)
);
CREATE TABLE bpa_paragraph_6 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  row_no numeric(18,4) NOT NULL,
  length_description citext,
  total numeric(18,4),
  percentage numeric(18,4),
  job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, row_no)
);
CREATE TABLE bpa_paragraph_8 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  row_no numeric(18,4) NOT NULL,
  total numeric(18,4),
  percentage numeric(18,4),
  job_id bigint,
  how_ordered_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, row_no)
);
CREATE TABLE bpa_paragraph_9 (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  publication citext NOT NULL,
  statement_date timestamp NOT NULL,
  circulation_claim_year citext NOT NULL,
  issue_date timestamp,
  issue_seq bigint,
  qualified_non_paid numeric(18,4),
  qualified_paid numeric(18,4),
  post_expire numeric(18,4),
  average_annual_price numeric(18,4),
  job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  audit_agency_code citext,
  PRIMARY KEY (org_id, org_unit_id, publication, statement_date, circulation_claim_year)
);
CREATE TABLE exclude_tab (
  table_name citext NOT NULL,
  level_indicator citext,
  PRIMARY KEY (table_name)
);
CREATE TABLE hotel_blocking_blocks (
  product_id bigint NOT NULL,
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  block_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  available_to_web_flag citext,
  block_expiration_date timestamp,
  block_type_code citext,
  PRIMARY KEY (product_id, facility_mast_cust, facility_sub_cust, block_id)
);
CREATE TABLE hotel_blocking_master (
  product_id bigint NOT NULL,
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  contact_name citext,
  contact_email citext,
  contact_fax citext,
  contact_phone citext,
  comp_rooms_per bigint,
  cancellation_date timestamp,
  cancellation_fee numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id, facility_mast_cust, facility_sub_cust)
);
CREATE TABLE hotel_reservation_detail (
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  reservation_id bigint NOT NULL,
  product_id bigint NOT NULL,
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  block_id citext NOT NULL,
  room_date timestamp NOT NULL,
  room_type_code citext NOT NULL,
  PRIMARY KEY (reservation_id, product_id, facility_mast_cust, facility_sub_cust, block_id, room_date, room_type_code)
);
CREATE TABLE hotel_blocking_rooms (
  product_id bigint NOT NULL,
  facility_mast_cust citext NOT NULL,
  facility_sub_cust integer NOT NULL,
  block_id citext NOT NULL,
  room_date timestamp NOT NULL,
  room_rate numeric(18,4),
  rooms_blocked bigint,
  rooms_reserved bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  room_type_code citext NOT NULL,
  currency_code citext,
  PRIMARY KEY (product_id, facility_mast_cust, facility_sub_cust, block_id, room_date, room_type_code)
);
CREATE TABLE hotel_reservation_sharing (
  reservation_id bigint NOT NULL,
  share_last_name citext NOT NULL,
  share_first_name citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (reservation_id, share_last_name, share_first_name)
);
CREATE TABLE hotel_reservation_master (
  reservation_id bigint NOT NULL,
  order_no citext,
  order_line_no numeric(18,4),
  reservation_name citext,
  reservation_status_date timestamp,
  number_guests bigint,
  house_account_flag citext,
  wheelchair_access_flag citext,
  hotel_confirmation citext,
  special_requests citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  rooms_requested bigint,
  non_smoking_flag citext,
  last_print_date timestamp,
  reservation_status_code citext,
  PRIMARY KEY (reservation_id)
);
CREATE TABLE hotel_reservation (
  hotel_reservation_id bigint NOT NULL,
  facility_mast_cust citext,
  facility_sub_cust integer,
  arrival_date timestamp,
  departure_date timestamp,
  request_date timestamp,
  group_number citext,
  master_customer_id citext,
  sub_customer_id integer,
  requested_rooms integer,
  cc_name citext,
  cc_reference citext,
  cc_expiration_date timestamp,
  comments citext,
  notification_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  room_type_code citext,
  notification_code citext,
  PRIMARY KEY (hotel_reservation_id)
);
CREATE TABLE aud_detail_table (
  master_table citext NOT NULL,
  detail_table citext NOT NULL,
  caption citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  moddoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_table, detail_table)
);
CREATE TABLE notify_resend_chronicle (
  resend_id bigint NOT NULL,
  message_id bigint,
  notification_id bigint,
  email_address citext,
  message_subject citext,
  message_text citext,
  processed_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  attachments citext,
  PRIMARY KEY (resend_id)
);
CREATE TABLE ord660_format_map (
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  report_definition_file citext,
  subsystem citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  report_output_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, subsystem, report_output_code)
);
CREATE TABLE product_invoice_message (
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  message_id bigint NOT NULL,
  message_code citext,
  message_text citext,
  subsystem citext,
  report_output_code citext,
  PRIMARY KEY (message_id)
);
CREATE TABLE tmp_far670_far_txn_detail (
  far_txn_no bigint NOT NULL,
  org_id citext NOT NULL,
  account citext NOT NULL,
  txn_function_code citext NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  company_number citext,
  base_amount numeric(18,4),
  intercompany_gl_txn_no bigint,
  intercompany_gl_xrate numeric(18,4),
  consolidated_gl_txn_no bigint,
  consolidated_gl_xrate numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  trs_job_id citext NOT NULL,
  intercompany_gl_currency citext,
  consolidated_gl_currency citext,
  PRIMARY KEY (far_txn_no, org_id, account, txn_function_code, order_no, order_line_no, trs_job_id)
);
CREATE TABLE tmp_far670_far_txn (
  far_txn_no bigint NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  product_id bigint,
  subsystem citext,
  batch citext,
  application citext,
  org_id citext,
  org_unit_id citext,
  invoice_no citext,
  invoice_date timestamp,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  receipt_no bigint,
  voucher_no bigint,
  txn_date timestamp,
  actual_currency_code citext,
  actual_amount numeric(18,4),
  base_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  comments citext,
  posted_flag citext,
  gl_txn_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  trs_job_id citext NOT NULL,
  txn_type_code citext,
  PRIMARY KEY (far_txn_no, order_no, order_line_no, trs_job_id)
);
CREATE TABLE tmp_far670_error (
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  product_id bigint,
  subsystem citext,
  org_id citext,
  org_unit_id citext,
  invoice_no citext,
  invoice_date timestamp,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  error_no citext,
  trs_job_id citext NOT NULL,
  PRIMARY KEY (order_no, order_line_no, trs_job_id)
);
CREATE TABLE nts_notification_process_detail (
  notification_id bigint NOT NULL,
  notification_process_id bigint NOT NULL,
  notification_process_detail_id bigint NOT NULL,
  uniqueid citext,
  email_address citext,
  send_status_message citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  send_status_code citext,
  PRIMARY KEY (notification_id, notification_process_id, notification_process_detail_id)
);
CREATE TABLE nts_mobile_notification_message (
  message_id bigint NOT NULL,
  notification_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  message_title citext,
  url citext,
  message_action_label citext,
  message_text citext,
  message_date timestamp,
  message_expiration_date timestamp,
  message_viewed_flg citext,
  message_viewed_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (message_id)
);
CREATE TABLE nts_notification_alternate_template (
  alternate_template_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  template_key citext,
  email_subject citext,
  email_template_body citext,
  email_from_address citext,
  email_cc_address citext,
  email_bcc_address citext,
  email_reply_to_address citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  mobile_subject citext,
  mobile_template_body citext,
  mobile_action_label citext,
  mobile_action_url citext,
  notification_id citext,
  email_header_id citext,
  email_footer_id citext,
  PRIMARY KEY (alternate_template_id)
);
CREATE TABLE nts_notification_detail (
  notification_id bigint NOT NULL,
  notification_detail_id bigint NOT NULL,
  table_name citext NOT NULL,
  table_order integer NOT NULL,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (notification_id, notification_detail_id, table_order, table_name)
);
CREATE TABLE nts_notification_header (
  header_id bigint NOT NULL,
  header_name citext,
  header_description citext,
  header_text citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  PRIMARY KEY (header_id)
);
CREATE TABLE nts_notification_process (
  notification_id bigint NOT NULL,
  notification_process_id bigint NOT NULL,
  sessionid citext,
  process_start_date timestamp,
  process_end_date timestamp,
  total_processing_seconds citext,
  message_total citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (notification_id, notification_process_id)
);
CREATE TABLE nts_notification_queue (
  service_queue_name citext NOT NULL,
  service_queue_description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, service_queue_name)
);
CREATE TABLE nts_notification_sent_message_detail (
  message_id bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (message_id, master_customer_id, sub_customer_id)
);
CREATE TABLE nts_notification_sent_message (
  message_id bigint NOT NULL,
  notification_id bigint,
  sessionid citext,
  uniqueid citext,
  email_address citext,
  message_subject citext,
  message_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  attachments citext,
  PRIMARY KEY (message_id)
);
CREATE TABLE nts_notification_test_recipient (
  test_recipient_id bigint NOT NULL,
  test_from citext,
  test_to citext,
  test_cc citext,
  test_bcc citext,
  test_reply_to citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  test_mobile_master_customer_id citext,
  test_mobile_sub_customer_id integer,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  PRIMARY KEY (test_recipient_id, org_id, org_unit_id)
);
CREATE TABLE nts_notification_workflow_metadata (
  workflow_metadata_id bigint NOT NULL,
  notification_id bigint,
  database_column_name citext,
  api_property_name citext,
  sort_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (workflow_metadata_id)
);
CREATE TABLE nts_notification (
  notification_id bigint NOT NULL,
  notification_name citext,
  notification_description citext,
  interval_days integer,
  interval_hours integer,
  interval_minutes integer,
  interval_seconds integer,
  cleanup_interval_days integer,
  cleanup_interval_hours integer,
  cleanup_interval_minutes integer,
  cleanup_interval_seconds integer,
  active_flag citext,
  process_running_flag citext,
  email_subject citext,
  email_template_body citext,
  email_from_address citext,
  email_cc_address citext,
  email_bcc_address citext,
  email_reply_to_address citext,
  save_copy_of_message_flag citext,
  lastrun timestamp,
  send_history_storage_days integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  test_mode_flag citext,
  single_org_unit_flag citext,
  create_activity_flag citext,
  create_contact_tracking_flag citext,
  notification_resolved_flag citext,
  workflow_enabled_flag citext,
  workflow_key citext,
  mobile_subject citext,
  mobile_template_body citext,
  mobile_action_label citext,
  mobile_action_url citext,
  mobile_message_expiration_days integer,
  mobile_create_activity_flag citext,
  mobile_create_contact_tracking_flag citext,
  mobile_resolved_flag citext,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  subsystem citext,
  email_header_id citext,
  email_footer_id citext,
  service_queue citext,
  sp_name citext,
  postprocess_spname citext,
  cleanup_spname citext,
  notification_activity_code citext,
  notification_activity_subcode citext,
  notification_call_topic_code citext,
  notification_call_topic_subcode citext,
  notification_staff_assigned citext,
  notification_call_type_code citext,
  nts_service_type_code citext,
  mobile_activity_code citext,
  mobile_activity_subcode citext,
  mobile_call_topic_code citext,
  mobile_call_topic_subcode citext,
  mobile_call_type_code citext,
  mobile_staff_assigned citext,
  PRIMARY KEY (notification_id, org_id, org_unit_id)
);
CREATE TABLE nts_notification_footer (
  footer_id bigint,
  footer_name citext,
  footer_description citext,
  footer_text citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext
);
CREATE TABLE ord_shipping_account (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  country_code citext NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  income_account citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ship_via_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, ship_via_code, country_code, effective_begin_date)
);
CREATE TABLE order_address_history (
  order_address_history_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  cus_address_id bigint,
  order_no citext,
  order_line_no integer,
  address_label citext,
  use_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  concurrency_id bigint DEFAULT 0,
  address_type_code citext,
  address_use_code citext,
  PRIMARY KEY (order_address_history_id)
);
CREATE TABLE order_adv_detail (
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  org_id citext,
  org_unit_id citext,
  ad_type_code citext,
  ad_size_code citext,
  ad_color_webmedia_code citext,
  ad_premium_position_code citext,
  house_ad_flag citext,
  psa_ad_flag citext,
  issue_seq bigint,
  supplement_seq bigint,
  issue_descr citext,
  issue_date timestamp,
  linked_product_id bigint,
  linked_product_subsystem citext,
  linked_parent_product citext,
  linked_product_code citext,
  position_request citext,
  special_instructions citext,
  reader_service_card_no citext,
  booth_no citext,
  earned_page_pct numeric(18,4),
  bleed_instructions citext,
  advertisement_id bigint,
  redirect_url citext,
  advertisement_text citext,
  signature_date timestamp,
  art_due_date timestamp,
  art_received_date timestamp,
  copy_due_date timestamp,
  camera_ready_due_date timestamp,
  camera_ready_received_date timestamp,
  comments citext,
  proof_sheet_sent_date timestamp,
  tear_sheet_sent_date timestamp,
  advertiser_tear_sheet_qty numeric(18,4),
  agency_tear_sheet_qty numeric(18,4),
  available_to_invoice_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  credits_fulfill_freq_flag citext,
  insertion_order_no citext,
  digital_file_received_date timestamp,
  copy_received_date timestamp,
  adv_agency_mast_cust_id citext,
  adv_agency_sub_cust_id integer,
  frequency_credit_qty bigint,
  directory_name citext,
  digital_file_due_date timestamp,
  ad_size_pct numeric(18,4),
  ad_date timestamp,
  directory_descr citext,
  associated_product_type_code citext,
  master_product_flag citext,
  start_page citext,
  end_page citext,
  word_count bigint,
  exhibition_code citext,
  advertisement_descr citext,
  linked_subproduct_id bigint,
  linked_product_type_code citext,
  section_code citext,
  web_delivery_method_code citext,
  advertisement_status_code citext,
  new_reuse_code citext,
  invoice_rule_code citext,
  advertisement_type_code citext,
  page_orientation_code citext,
  page_position_code citext,
  adv_rate_card_year_code citext,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE ord_coupon (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  coupon_code citext NOT NULL,
  description citext,
  status_date timestamp,
  members_only_flag citext,
  effective_begin_date timestamp,
  effective_end_date timestamp,
  expiration_number numeric(18,4),
  cus_expiration_date timestamp,
  parent_product citext,
  product_code citext,
  value_pct numeric(18,4),
  value_amount numeric(18,4),
  combine_with_discounts_flag citext,
  instructions citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  discount_account citext,
  qualifies_for_free_shipping_flag citext,
  free_shipping_id citext,
  deferred_discount_account citext,
  status_code citext,
  coupon_type_code citext,
  expiration_rule_code citext,
  coupon_scope_rule_code citext,
  product_type citext,
  value_rule_code citext,
  order_scope_rule_code citext,
  subsystem citext,
  PRIMARY KEY (org_id, org_unit_id, coupon_code)
);
CREATE TABLE order_deferred_receipts (
  deferred_auth_reference citext NOT NULL,
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  deferred_receipt_no bigint NOT NULL,
  deferred_cc_auth_exp_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  cus_credit_card_profile_id bigint,
  PRIMARY KEY (deferred_auth_reference, order_no, order_line_no, deferred_receipt_no)
);
CREATE TABLE order_det_adv_product_service (
  adv_cus_product_service_id bigint NOT NULL,
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  product_brand_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  product_category_code citext,
  product_category_subcode citext,
  PRIMARY KEY (order_no, order_line_no, adv_cus_product_service_id)
);
CREATE TABLE order_detail_async (
  onsite_order_line_no numeric(18,4) NOT NULL,
  order_master_async_id bigint NOT NULL,
  load_no numeric(18,4),
  mapped_approach_flag citext,
  product_map_id bigint,
  product_id bigint,
  description citext,
  amount numeric(18,4),
  bid_number citext,
  item_id bigint,
  sub_item_id bigint,
  received_at_site_flag citext,
  comments citext,
  campaign citext,
  fund citext,
  appeal citext,
  fund_event_team_id bigint,
  walker_master_customer_id citext,
  walker_sub_customer_id integer,
  fnd_event_id bigint,
  fnd_event_detail_id bigint,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  anonymous_flag citext,
  list_donor_as citext,
  list_code citext,
  key_code citext,
  market_code citext,
  solicitor_mast_cust citext,
  solicitor_sub_cust integer,
  existing_pledge_payment_flag citext,
  total_pledge_amount numeric(18,4),
  pledge_periods numeric(18,4),
  pledge_start_date timestamp,
  pledge_end_date timestamp,
  order_no citext,
  order_line_no numeric(18,4),
  order_failed_reason citext,
  processing_comments citext,
  trs_job_id bigint,
  processed_to_production_flag citext,
  processed_to_production_date timestamp,
  recurring_gift_flag citext,
  next_recurring_gift_date timestamp,
  line_status_code citext,
  pledge_payment_frequency_code citext,
  processing_status_code citext,
  gift_frequency_code citext,
  recurring_gift_status_code citext,
  PRIMARY KEY (order_master_async_id, onsite_order_line_no)
);
CREATE TABLE order_detail_award_nomination (
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  award_nominee_nomination_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE order_detail_badge (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  badge_seq integer NOT NULL,
  first_name citext,
  full_name citext,
  company_name citext,
  print_date timestamp,
  print_count integer,
  city citext,
  state citext,
  postal_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  booth_no citext,
  paid_flag citext,
  related_product_id bigint,
  mtg_badge_config_master_id bigint,
  nickname citext,
  last_name citext,
  primary_job_title citext,
  badge_type_code citext,
  country_code citext,
  rate_code citext,
  PRIMARY KEY (order_no, order_line_no, badge_seq)
);
CREATE TABLE order_detail_cc_info (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_credit_card_profile_id bigint,
  receipt_type_code citext,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE order_detail_commission_detail (
  order_detail_commission_detail_id bigint NOT NULL,
  order_detail_commission_id bigint,
  commission_activity_date timestamp,
  commission_activity_status_date timestamp,
  commission_pct numeric(18,4),
  base_commissionable_amount numeric(18,4),
  base_commission_amount numeric(18,4),
  manual_update_flag citext,
  commission_payment_id bigint,
  override_flag citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  commission_activity_code citext,
  adjustment_reason_code citext,
  commission_act_status_code citext,
  commission_price_source_code citext,
  commission_pymt_status_code citext,
  PRIMARY KEY (order_detail_commission_detail_id)
);
CREATE TABLE order_detail_commission_payment (
  commission_payment_id bigint NOT NULL,
  commission_customer_mast_cust_id citext,
  commission_customer_sub_cust_id integer,
  commission_pymt_status_date timestamp,
  commission_pymt_date timestamp,
  base_commission_pymt_amount numeric(18,4),
  commission_pymt_check_no citext,
  comments citext,
  ord640_oper citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  commission_pymt_status_code citext,
  pymt_status_reason_code citext,
  commission_pymt_method_code citext,
  PRIMARY KEY (commission_payment_id)
);
CREATE TABLE order_detail_commission (
  order_detail_commission_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  order_no citext,
  order_line_no numeric(18,4),
  product_contract_id bigint,
  sfa_sales_rep_subsystem_id bigint,
  sfa_sales_territory_sales_rep_id bigint,
  commission_customer_mast_cust_id citext,
  commission_customer_sub_cust_id integer,
  sales_rep_sales_territory citext,
  sales_rep_sales_team citext,
  assigned_to_ship_customer_flag citext,
  assigned_to_bill_customer_flag citext,
  assigned_to_product_flag citext,
  commission_split_pct numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sfa_sales_rep_id bigint,
  commission_type_code citext,
  commission_split_calc_code citext,
  PRIMARY KEY (order_detail_commission_id)
);
CREATE TABLE ord_detail_distribution_summary_vw (
  order_no citext,
  order_line_no numeric(18,4),
  company_number citext,
  account citext,
  description citext,
  amount numeric(18,4)
);
CREATE TABLE order_detail_ecd_info (
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  file_id bigint NOT NULL,
  status_date timestamp,
  download_count bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  download_until_date timestamp,
  status citext,
  PRIMARY KEY (order_no, order_line_no, file_id)
);
CREATE TABLE order_detail_eft_info (
  order_no citext,
  order_line_no numeric(18,4),
  routing_number citext,
  bank_name citext,
  bank_account_number citext,
  begin_date timestamp,
  end_date timestamp,
  prenote_required_flag citext,
  prenote_date timestamp,
  last_installment_date timestamp,
  base_last_installment_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cus_eft_info_id bigint,
  eft_end_reason_code citext,
  account_type_code citext
);
CREATE TABLE order_detail_eft_rejected_pymt_detail (
  order_detail_eft_rejected_pymt_detail_id bigint NOT NULL,
  order_detail_eft_rejected_pymt_id bigint,
  collection_attempt_date timestamp,
  eft681_trs_job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  ach_return_code citext,
  PRIMARY KEY (order_detail_eft_rejected_pymt_detail_id)
);
CREATE TABLE order_detail_eft_rejected_pymt (
  order_detail_eft_rejected_pymt_id bigint NOT NULL,
  order_no citext,
  order_line_no integer,
  due_date timestamp,
  due_amount citext,
  cus_eft_info_id bigint,
  rejected_pymt_collection_attempts integer,
  order_payment_schedule_no bigint,
  order_payment_schedule_seq integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (order_detail_eft_rejected_pymt_id)
);
CREATE TABLE order_detail_hotel (
  order_no citext NOT NULL,
  order_line_no numeric(18,4) NOT NULL,
  hotel_reservation_bridge_id citext NOT NULL,
  last_name citext NOT NULL,
  name_prefix citext,
  first_name citext,
  middle_name citext,
  phone citext,
  fax citext,
  email_address citext,
  address_1 citext,
  address_2 citext,
  city citext,
  state citext,
  postal_code citext,
  country_code citext,
  job_title citext,
  employer citext,
  room_block_id numeric(18,4),
  hotel_reservation_id citext,
  hotel_name citext,
  reservation_start_date timestamp,
  reservation_end_date timestamp,
  room_description citext,
  number_of_guests integer,
  room_rate numeric(18,4),
  currency_code citext,
  error_description citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  registrant_type_code citext,
  registrant_type citext,
  hotel_reservation_status citext,
  PRIMARY KEY (order_no, order_line_no, hotel_reservation_bridge_id, last_name)
);
CREATE TABLE order_detail_sales_rep (
  order_detail_sales_rep_id bigint NOT NULL,
  ord_sales_rep_customer_id bigint,
  order_no citext,
  order_line_no numeric(18,4),
  sales_rep_mast_cust_id citext,
  sales_rep_sub_cust_id integer,
  assigned_to_ship_customer_flag citext,
  assigned_to_bill_customer_flag citext,
  sales_rep_commission_pct numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  manual_override_flag citext,
  comments citext,
  commission_pymt_ck_no citext,
  ord640_oper citext,
  commission_type_code citext,
  PRIMARY KEY (order_detail_sales_rep_id)
);
CREATE TABLE order_detail (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  order_date timestamp,
  product_id bigint,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  subsystem citext,
  product_type_code citext,
  related_line_no integer,
  original_order_line_no integer,
  line_level integer,
  invoice_no citext,
  invoice_date timestamp,
  batch citext,
  due_date timestamp,
  package_flag citext,
  package_product_id bigint,
  pricing_currency_code citext,
  price_begin_date timestamp,
  line_status_code citext,
  line_status_date timestamp,
  line_status_reason_code citext,
  pay_priority integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  ship_address_id bigint,
  ship_address_type_code citext,
  agency_reference citext,
  fulfill_status_code citext,
  fulfill_date timestamp,
  requested_qty bigint,
  order_qty bigint,
  base_unit_price numeric(18,4),
  base_unit_price_taxable numeric(18,4),
  base_unit_discount numeric(18,4),
  base_extended_amount numeric(18,4),
  base_adjustment numeric(18,4),
  taxable_flag citext,
  base_tax_amount numeric(18,4),
  actual_tax_amount numeric(18,4),
  tax_category_code citext,
  vat_category_code citext,
  vat_pct numeric(18,4),
  product_discount_id citext,
  ship_via_code citext,
  tracking_no citext,
  base_ship_amount numeric(18,4),
  actual_ship_amount numeric(18,4),
  base_total_amount numeric(18,4),
  actual_total_amount numeric(18,4),
  base_cancellation_amount numeric(18,4),
  xrate numeric(18,4),
  xrate_date timestamp,
  comments citext,
  comments_on_invoice_flag citext,
  description citext,
  initial_begin_date timestamp,
  cycle_begin_date timestamp,
  cycle_end_date timestamp,
  renewal_created_flag citext,
  renewal_notice_count integer,
  ar_account citext,
  ppl_account citext,
  start_issue bigint,
  end_issue bigint,
  start_supplement bigint,
  end_supplement bigint,
  back_issues_flag citext,
  recognition_status_code citext,
  grace_date timestamp,
  invoice_method_code citext,
  invoice_print_date timestamp,
  invoice_posted_flag citext,
  manual_discount_flag citext,
  shipping_process_id bigint,
  always_renew_flag citext,
  rma_number bigint,
  ship_date timestamp,
  prorate_flag citext,
  dues_schedule_id citext,
  campaign citext,
  fund citext,
  appeal citext,
  solicitor_team citext,
  solicitor_mast_cust citext,
  solicitor_sub_cust integer,
  appeal_activity_code citext,
  original_ship_address_id bigint,
  original_ship_address_type_code citext,
  allow_payment_flag citext,
  returned_quantity bigint,
  renew_to_cc_flag citext,
  manual_ship_flag citext,
  pay_frequency_code citext,
  auto_pay_method_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  line_type_code citext,
  renewal_date_next_order timestamp,
  renewal_date_this_order timestamp,
  original_order_no citext,
  deferred_receipt_no bigint,
  deferred_cc_authorization citext,
  deferred_cc_auth_exp_date timestamp,
  confirmation_date timestamp,
  recurring_code citext,
  attendance_flag citext,
  grade_code citext,
  exam_id bigint,
  revenue_distribution_begin_date timestamp,
  revenue_dist_begin_date timestamp GENERATED ALWAYS AS (revenue_distribution_begin_date) STORED,
  agency_unit_discount numeric(18,4),
  block_sales_tax_flag citext,
  line_complete_flag citext,
  adv_media citext,
  adv_schedule_id citext,
  sales_commission_pct numeric(18,4),
  currency_code citext,
  bin_location citext,
  agency_discount_pct numeric(18,4),
  base_ship_tax_amount numeric(18,4),
  actual_ship_tax_amount numeric(18,4),
  manual_rate_override_flag citext,
  coupon_code citext,
  base_coupon_amount numeric(18,4),
  actual_coupon_amount numeric(18,4),
  base_sales_tax_amount numeric(18,4),
  actual_sales_tax_amount numeric(18,4),
  base_vat_tax_amount numeric(18,4),
  actual_vat_tax_amount numeric(18,4),
  base_space_credit_amount numeric(18,4),
  actual_space_credit_amount numeric(18,4),
  base_trade_for_service_amount numeric(18,4),
  actual_trade_for_service_amount numeric(18,4),
  account_begin_date timestamp,
  rate_structure citext,
  rate_code citext,
  market_code citext,
  list_code citext,
  key_code citext,
  warehouse_id citext,
  shipping_vat_category_code citext,
  shipping_vat_percentage numeric(18,4),
  transfer_from_order_line_number integer,
  transfer_from_order citext,
  transfer_to_order citext,
  transfer_to_order_line_number integer,
  actual_unit_price numeric(18,4),
  actual_unit_price_taxable numeric(18,4),
  actual_unit_discount numeric(18,4),
  actual_extended_amount numeric(18,4),
  actual_adjustment numeric(18,4),
  actual_cancellation_amount numeric(18,4),
  actual_agency_unit_discount numeric(18,4),
  manual_agency_discount_flag citext,
  course_code citext,
  exam_code citext,
  transfer_date timestamp,
  transcript_created_flag citext,
  dues_schedule_basis_from numeric(18,4),
  consolidated_associate_class_auto_created_flag citext,
  ship_sales_territory citext,
  manual_sales_commission_flag citext,
  manual_agency_commission_flag citext,
  agency_commission_pct numeric(18,4),
  issues_archived_flag citext,
  mtg_room_schedule_master_id bigint,
  manual_warehouse_flag citext,
  sub_email_notification_digital_issue_flag citext,
  transfer_print_digital_code citext,
  requires_discount_calculation citext,
  manual_discount_override_flag citext,
  qualified_for_free_shipping citext,
  free_shipping_id citext,
  base_calculated_ship_amount numeric(18,4),
  actual_calculated_ship_amount numeric(18,4),
  base_free_ship_amount numeric(18,4),
  actual_free_ship_amount numeric(18,4),
  base_ship_surcharge_amount numeric(18,4),
  actual_ship_surcharge_amount numeric(18,4),
  pending_payment_job_id bigint,
  pending_payment_job_count bigint,
  authorization_recycling_end_date timestamp,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE ord_domestic_ship_country (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  country_code citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, country_code)
);
CREATE TABLE order_xbt_booth_contact (
  order_xbt_booth_contact_id bigint NOT NULL,
  order_no citext,
  order_line_no integer,
  contact_name citext,
  contact_email citext,
  contact_fax citext,
  contact_phone citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  contact_type citext,
  master_customer_id citext,
  sub_customer_id integer,
  contact_code citext,
  PRIMARY KEY (order_xbt_booth_contact_id)
);
CREATE TABLE order_xbt_booth_history (
  order_xbt_booth_history_id bigint NOT NULL,
  order_no citext,
  order_line_no integer,
  change_date timestamp,
  booth_no citext,
  booth_product_id bigint,
  length numeric(18,4),
  width numeric(18,4),
  adjustment_sq_units numeric(18,4),
  sq_units numeric(18,4),
  new_booth_no citext,
  new_booth_product_id bigint,
  new_length integer,
  new_width integer,
  new_adjustment_sq_units numeric(18,4),
  new_sq_units numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  change_type_code citext,
  location citext,
  booth_type_code citext,
  new_location citext,
  new_booth_type_code citext,
  PRIMARY KEY (order_xbt_booth_history_id)
);
CREATE TABLE order_xbt_booth_product (
  order_xbt_booth_product_id bigint NOT NULL,
  order_no citext,
  order_line_no integer,
  cus_product_id bigint,
  product_brand_name citext,
  directory_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  product_category_code citext,
  product_category_subcode citext,
  PRIMARY KEY (order_xbt_booth_product_id)
);
CREATE TABLE ord_free_shipping_text (
  free_shipping_text_id bigint NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  active_flag citext,
  web_display_begin_date timestamp,
  web_display_end_date timestamp,
  web_line_1_text citext,
  web_line_2_text citext,
  web_shipping_detail_url citext,
  mobile_line_1_text citext,
  mobile_line_2_text citext,
  mobile_shipping_detail_url citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (free_shipping_text_id, org_id, org_unit_id)
);
CREATE TABLE ord_free_shipping (
  free_shipping_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  active_flag citext,
  valid_from_date timestamp,
  valid_to_date timestamp,
  members_only_flag citext,
  market_code_only_flag citext,
  coupon_only_flag citext,
  order_total_amount numeric(18,4),
  members_only_order_total_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (free_shipping_id, org_id, org_unit_id)
);
CREATE TABLE order_fnd_detail (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  list_donor_as citext,
  special_debit_account citext,
  special_credit_account citext,
  stock_description citext,
  stock_shares bigint,
  estimated_value numeric(18,4),
  brokerage_firm citext,
  brokerage_contact_name citext,
  brokerage_contact_phone citext,
  pledge_periods integer,
  pledge_start_date timestamp,
  pledge_end_date timestamp,
  installment_amount numeric(18,4),
  soft_credit_mast_cust citext,
  soft_credit_sub_customer integer,
  restricted_gift_flag citext,
  restriction_purpose citext,
  restriction_expiration_date timestamp,
  create_transaction_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  recognized_flag citext,
  stock_symbol citext,
  in_tribute_to_descr citext,
  in_tribute_to_mast_cust citext,
  in_tribute_to_sub_cust integer,
  matching_gift_order_no citext,
  matching_gift_order_line_no integer,
  gift_being_matched_order_no citext,
  gift_being_matched_order_line_no integer,
  cus_fnd_matching_gift_plan_id bigint,
  restricted_donation_recognition_date timestamp,
  give_tribute_customer_credit_flag citext,
  anonymous_flag citext,
  fnd_event_registrant_id bigint,
  fnd_event_detail_id bigint,
  fnd_prospect_moves_plan_id citext,
  fnd_auction_item_id bigint,
  fnd_event_team_id bigint,
  fnd_event_master_id bigint,
  fnd_event_product_id bigint,
  recurring_gift_flag citext,
  next_recurring_gift_date timestamp,
  in_tribute_to_label_name citext,
  value_on_sale_date numeric(18,4),
  sale_date timestamp,
  tribute_ack_mast_cust citext,
  tribute_ack_sub_cust integer,
  tribute_ack_date timestamp,
  tribute_ack_to_first_name citext,
  tribute_ack_to_last_name citext,
  tribute_ack_to_email_address citext,
  tribute_ack_to_company_name citext,
  tribute_ack_to_address_1 citext,
  tribute_ack_to_address_2 citext,
  tribute_ack_to_city citext,
  tribute_ack_to_state citext,
  tribute_ack_to_postal_code citext,
  tribute_message citext,
  company_matches_gift_flag citext,
  company_matching_gift citext,
  matching_gift_company_name citext,
  matching_gift_employee_name citext,
  next_recurring_gift_amount numeric(18,4),
  plan_type_code citext,
  pledge_payment_frequency_code citext,
  tribute_type_code citext,
  gift_frequency_code citext,
  recurring_gift_status_code citext,
  tribute_ack_to_country_code citext,
  tribute_ack_to_prefix citext,
  tribute_donation_contact_ack_letter_id citext,
  PRIMARY KEY (order_no, order_line_no)
);
CREATE TABLE order_master_async (
  order_master_async_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  order_date timestamp,
  processed_to_production_flag citext,
  processed_to_production_date timestamp,
  batch citext,
  check_reference citext,
  cc_txn_id citext,
  payor_master_customer_id citext,
  payor_sub_customer_id integer,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  addoper citext,
  moddate timestamp,
  modoper citext,
  concurrency_id bigint DEFAULT 0,
  order_no citext,
  order_reject_reason citext,
  currency_code citext,
  receipt_no numeric(18,4),
  receipt_type_code citext,
  processing_status_code citext,
  PRIMARY KEY (order_master_async_id)
);
CREATE TABLE order_master (
  order_no citext NOT NULL,
  order_date timestamp,
  batch citext,
  application citext,
  org_id citext,
  org_unit_id citext,
  bill_master_customer_id citext,
  bill_sub_customer_id integer,
  bill_address_id bigint,
  bill_address_type_code citext,
  bill_customer_class_code citext,
  bill_customer_status_code citext,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  ship_address_id bigint,
  ship_address_type_code citext,
  ship_customer_class_code citext,
  ship_customer_status_code citext,
  order_status_code citext,
  ordsts_reason_code citext,
  order_status_date timestamp,
  original_order_no citext,
  hold_billing_flag citext,
  po_number citext,
  shipper_account_reference citext,
  comments citext,
  confirmation_no citext,
  order_method_code citext,
  xrate numeric(18,4),
  xrate_date timestamp,
  ack_letter_method_code citext,
  ack_letter_print_date timestamp,
  pos_flag citext,
  pos_country_code citext,
  pos_state citext,
  pos_postal_code citext,
  original_bill_address_id bigint,
  original_bill_address_type_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  confirmation_date timestamp,
  order_complete_flag citext,
  adv_contract_id bigint,
  adv_agency_mast_cust_id citext,
  adv_agency_sub_cust_id integer,
  rate_structure citext,
  currency_code citext,
  key_code citext,
  list_code citext,
  market_code citext,
  coupon_code citext,
  pos_warehouse_id citext,
  adv_rate_card_year_code citext,
  fundraising_give_employer_credit_flag citext,
  ship_sales_territory citext,
  bill_sales_territory citext,
  pos_county citext,
  pos_city citext,
  qualified_for_free_shipping citext,
  free_shipping_id citext,
  free_shipping_qualification_type citext,
  manual_free_shipping_flag citext,
  employer_master_customer_id citext,
  employer_sub_customer_id integer,
  PRIMARY KEY (order_no)
);
CREATE TABLE order_mbr_associate (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  associate_status_date timestamp,
  associate_class_code citext,
  associate_status_code citext,
  PRIMARY KEY (order_no, order_line_no, master_customer_id, sub_customer_id)
);
CREATE TABLE order_mbr_subscription (
  order_no citext NOT NULL,
  order_line_no integer NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  sub_product_id bigint NOT NULL,
  cus_address_id bigint,
  order_qty bigint,
  back_issues_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  opted_out_flag citext,
  opted_out_date timestamp,
  comments citext,
  transfer_print_digital_date timestamp,
  transfer_from_to_product_id bigint,
  sub_email_notification_digital_issue_flag citext,
  sub_rate_structure citext,
  sub_rate_code citext,
  address_type_code citext,
  ship_via_code citext,
  transfer_print_digital_code citext,
  PRIMARY KEY (order_no, order_line_no, master_customer_id, sub_customer_id, sub_product_id)
);
CREATE TABLE order_payment_schedule (
  order_no citext,
  order_line_no integer,
  due_date timestamp,
  percentage_due numeric(18,4),
  due_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  actual_due_amount numeric(18,4),
  process_date timestamp,
  order_payment_schedule_no bigint NOT NULL,
  order_payment_schedule_seq integer NOT NULL,
  rejected_payment_flag citext,
  notice_invoice_date timestamp,
  payment_status_code citext,
  currency_code citext,
  process_method_code citext,
  PRIMARY KEY (order_payment_schedule_no, order_payment_schedule_seq)
);
CREATE TABLE ord_payor_audit (
  ord_payor_audit_id bigint NOT NULL,
  original_payor_master_customer_id citext,
  original_payor_sub_customer_id citext,
  new_payor_master_customer_id citext,
  new_payor_sub_customer_id citext,
  receipt_no citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (ord_payor_audit_id)
);
CREATE TABLE ord_product_question_answer (
  ord_product_question_answer_id bigint NOT NULL,
  ord_product_question_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  fnd_event_registrant_id bigint,
  order_no citext,
  order_line_no integer,
  answer citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (ord_product_question_answer_id)
);
CREATE TABLE ord_product_question_option (
  ord_product_question_option_id bigint NOT NULL,
  ord_product_question_id bigint,
  prefix_text citext,
  sort_order integer,
  default_flag citext,
  allowed_text_length bigint,
  response_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (ord_product_question_option_id)
);
CREATE TABLE ord_product_question (
  ord_product_question_id bigint NOT NULL,
  subsystem citext,
  sort_order integer,
  question_description citext,
  question_text citext,
  required_flag citext,
  start_date timestamp,
  end_date timestamp,
  active_flag citext,
  fnd_event_master_id bigint,
  fnd_event_detail_id bigint,
  fnd_event_product_id bigint,
  product_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  question_category_code citext,
  question_type_code citext,
  link_approach_code citext,
  response_data_type_code citext,
  PRIMARY KEY (ord_product_question_id)
);
CREATE TABLE ord_purchasing_group_dtl (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  purchasing_group citext NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  last_first_name citext,
  PRIMARY KEY (org_id, org_unit_id, purchasing_group, master_customer_id, sub_customer_id, effective_begin_date)
);
CREATE TABLE ord_purchasing_group (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  purchasing_group citext NOT NULL,
  list_code citext,
  PRIMARY KEY (org_id, org_unit_id, purchasing_group)
);
CREATE TABLE ord_sales_rep_customer (
  ord_sales_rep_customer_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  sales_rep_status_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sales_rep_class_code citext,
  sales_rep_status_code citext,
  subsystem citext,
  PRIMARY KEY (ord_sales_rep_customer_id)
);
CREATE TABLE ord_sales_tax_master (
  ord_sales_tax_master_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  tax_category_code citext,
  company_number citext,
  country_code citext,
  PRIMARY KEY (ord_sales_tax_master_id)
);
CREATE TABLE ord_sales_tax (
  ord_sales_tax_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  county citext,
  city citext,
  postal_low citext,
  postal_high citext,
  effective_begin_date timestamp,
  effective_end_date timestamp,
  tax_pct numeric(18,4),
  pos_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  shipping_taxable_flag citext,
  liability_account citext,
  calc_method_code citext,
  tax_category_code citext,
  tax_level_code citext,
  country_code citext,
  company_number citext,
  state_code citext,
  PRIMARY KEY (ord_sales_tax_id)
);
CREATE TABLE ord_shipping_master (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  vat_taxable_flag citext,
  available_to_web_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  all_international_only_flag citext,
  ship_via_code citext NOT NULL,
  vat_rate_code citext,
  vat_delivery_term_code citext,
  vat_transport_mode_code citext,
  country_code citext NOT NULL,
  fixed_ship_fee_zero_line_code citext,
  PRIMARY KEY (org_id, org_unit_id, ship_via_code, country_code)
);
CREATE TABLE ord_shipping_schedule (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  effective_begin_date timestamp NOT NULL,
  low_limit numeric(18,4) NOT NULL,
  effective_end_date timestamp,
  base_order_ship_amount numeric(18,4),
  high_limit numeric(18,4),
  amount_or_percent numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  schedule_by_weight_flag citext,
  active_flag citext,
  ship_via_code citext NOT NULL,
  fixed_percent_code citext,
  country_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, ship_via_code, country_code, effective_begin_date, low_limit)
);
CREATE TABLE ord_shipping_simple_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  base_order_ship_amount numeric(18,4),
  amount_or_percent numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ship_via_code citext NOT NULL,
  shipping_calculation_code citext NOT NULL,
  country_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, ship_via_code, country_code, shipping_calculation_code, effective_begin_date)
);
CREATE TABLE ord_vat_tax_master (
  ord_vat_tax_master_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  company_number citext,
  country_code citext,
  vat_category_code citext,
  PRIMARY KEY (ord_vat_tax_master_id)
);
CREATE TABLE ord_vat_tax (
  ord_vat_tax_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  effective_begin_date timestamp,
  effective_end_date timestamp,
  vat_pct numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  liability_account citext,
  vat_category_code citext,
  country_code citext,
  company_number citext,
  PRIMARY KEY (ord_vat_tax_id)
);
CREATE TABLE psm_persona_member (
  user_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  persona_code citext NOT NULL,
  default_flag citext,
  PRIMARY KEY (persona_code, user_id, org_id, org_unit_id)
);
CREATE TABLE psm_accesspoint_permission (
  group_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  accesspoint_code citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  PRIMARY KEY (group_id, accesspoint_code, org_id, org_unit_id)
);
CREATE TABLE psm_accesspoint (
  accesspoint_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  accesspoint_code citext NOT NULL,
  administrative_flag citext,
  entity_accesspoint_flag citext,
  PRIMARY KEY (accesspoint_code)
);
CREATE TABLE psm_application_permission (
  application citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  group_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  permission_code citext NOT NULL,
  PRIMARY KEY (application, permission_code, group_id, org_id, org_unit_id)
);
CREATE TABLE psm_application_type (
  application_type_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  application_type_code citext NOT NULL,
  PRIMARY KEY (application_type_code)
);
CREATE TABLE psm_application (
  application citext NOT NULL,
  application_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  standalone_flag citext,
  override_security_flag citext,
  administrative_flag citext,
  enforce_segmentation citext,
  advance_search_flag citext,
  allow_user_view_flag citext,
  application_type_code citext,
  PRIMARY KEY (application)
);
CREATE TABLE psm_group_member (
  group_id citext NOT NULL,
  user_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (group_id, user_id, org_id, org_unit_id)
);
CREATE TABLE psm_group (
  group_id citext NOT NULL,
  group_name citext,
  group_description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  use_app_designer_flag citext,
  use_db_designer_flag citext,
  publish_screens_flag citext,
  use_debug_tools_flag citext,
  use_style_designer_flag citext,
  use_web_designer_flag citext,
  use_unified_search_flag citext,
  use_wsd_flag citext,
  publish_webservice_flag citext,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  PRIMARY KEY (group_id, org_id, org_unit_id)
);
CREATE TABLE psm_online_report (
  report_id citext NOT NULL,
  application citext NOT NULL,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  report_category_code citext,
  PRIMARY KEY (report_id, application)
);
CREATE TABLE psm_orgunit_member (
  user_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  default_flag citext,
  PRIMARY KEY (user_id, org_id, org_unit_id)
);
CREATE TABLE psm_permission (
  permission_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  permission_code citext NOT NULL,
  application_type_code citext NOT NULL,
  PRIMARY KEY (application_type_code, permission_code)
);
CREATE TABLE psm_persona_base (
  persona_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  persona_code citext NOT NULL,
  PRIMARY KEY (persona_code)
);
CREATE TABLE psm_persona_menu_base (
  menu_id bigint NOT NULL,
  parent_menu_id bigint,
  active_flag citext,
  display_order integer,
  menu_caption citext,
  image_name citext,
  command citext,
  tooltip_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  accesspoint_code citext,
  persona_code citext NOT NULL,
  PRIMARY KEY (persona_code, menu_id)
);
CREATE TABLE psm_persona_menu (
  active_flag citext,
  display_order integer,
  menu_caption citext,
  image_name citext,
  command citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  menu_id bigint NOT NULL,
  parent_menu_id bigint,
  accesspoint_code citext,
  tooltip_text citext,
  org_unit_id citext NOT NULL,
  org_id citext NOT NULL,
  persona_code citext NOT NULL,
  PRIMARY KEY (persona_code, org_id, org_unit_id, menu_id)
);
CREATE TABLE psm_persona (
  persona_descr citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  persona_code citext NOT NULL,
  dashboard_url citext,
  suppress_task_flag citext,
  use_simple_cuscentral_flag citext,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  home_page_type citext,
  home_page citext,
  PRIMARY KEY (persona_code, org_id, org_unit_id)
);
CREATE TABLE psm_screen_alias (
  psm_screen_alias_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  original_screen_name citext,
  screen_to_open citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  persona_code citext,
  PRIMARY KEY (psm_screen_alias_id)
);
CREATE TABLE psm_user_favorite_application (
  psm_user_favorite_application_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  user_id citext,
  caption citext,
  command citext,
  display_order integer,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  category_code citext,
  PRIMARY KEY (psm_user_favorite_application_id)
);
CREATE TABLE psm_user_login_history (
  psm_user_login_history_id bigint NOT NULL,
  user_id citext,
  work_station_ip_address citext,
  login_timestamp timestamp,
  logout_timestamp timestamp,
  successful_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (psm_user_login_history_id)
);
CREATE TABLE psm_user (
  user_id citext NOT NULL,
  user_name citext,
  description citext,
  active_flag citext,
  network_account_flag citext,
  super_user_flag citext,
  broadcast_user_id citext,
  reply_to_email_address citext,
  fax_email_address citext,
  fax_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  broadcast_password citext,
  last_password_change_date timestamp,
  password_change_req_flag citext,
  email_address citext,
  account_expiration_date timestamp,
  locked_flag citext,
  lockedout_time timestamp,
  sub_customer_id integer,
  master_customer_id citext,
  primary_search_group citext,
  network_id citext,
  allow_email_alert_flag citext,
  managed_by_user_id citext,
  contact_tracking_staff_flag citext,
  auto_create_batch_flag citext,
  language_code citext,
  PRIMARY KEY (user_id)
);
CREATE TABLE product_abstract (
  abstract_id bigint NOT NULL,
  title citext,
  abstract_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (abstract_id)
);
CREATE TABLE product_account (
  product_id bigint NOT NULL,
  taxable_flag citext,
  revenue_periods integer,
  revenue_recog_date timestamp,
  pay_priority integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ar_account_company_number citext,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  force_vat_flag citext,
  tax_category_code citext,
  vat_category_code citext,
  revenue_recog_method_code citext,
  ar_account citext,
  agency_deferred_disc_account citext,
  agency_disc_account citext,
  cancellation_account citext,
  deferred_discount_account citext,
  deferred_shipping_account citext,
  discount_account citext,
  ppl_account citext,
  space_credit_account citext,
  trade_for_services_account citext,
  writeoff_account citext,
  in_kind_expense_account citext,
  fnd_asset_account citext,
  vat_country citext,
  sub_rev_recog_date_code citext,
  PRIMARY KEY (product_id, effective_begin_date)
);
CREATE TABLE product_cancel_fee_schedule_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  schedule_id citext NOT NULL,
  min_units_from_basis_date numeric(18,4) NOT NULL,
  max_units_to_basis_date numeric(18,4),
  cancel_amount numeric(18,4),
  cancel_pct numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, schedule_id, min_units_from_basis_date)
);
CREATE TABLE product_cancel_fee_schedule (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  schedule_id citext NOT NULL,
  active_flag citext,
  descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  cancel_fee_basis_code citext,
  cancel_fee_basis_unit_code citext,
  PRIMARY KEY (org_id, org_unit_id, schedule_id)
);
CREATE TABLE product_cancel_fee (
  product_id bigint NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  cancel_amount numeric(18,4),
  cancel_pct numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  rate_structure citext NOT NULL,
  use_schedule_flag citext,
  schedule_id citext,
  rate_code citext NOT NULL,
  currency_code citext NOT NULL,
  PRIMARY KEY (product_id, rate_structure, rate_code, currency_code, effective_begin_date)
);
CREATE TABLE product_class_text (
  order_confirmation_text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  subsystem citext NOT NULL,
  product_class_code citext NOT NULL,
  PRIMARY KEY (subsystem, product_class_code)
);
CREATE TABLE product_component (
  product_id bigint NOT NULL,
  component_product_id bigint NOT NULL,
  component_qty bigint,
  active_flag citext,
  waive_shipping_flag citext,
  standing_order_ship_date timestamp,
  order_lines_to_be_created bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  priority_seq bigint,
  related_component_product_id bigint,
  rate_method_code citext,
  standing_order_status_code citext,
  rate_structure citext,
  rate_code citext,
  PRIMARY KEY (product_id, component_product_id)
);
CREATE TABLE product_coupon (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  product_id bigint NOT NULL,
  coupon_code citext NOT NULL,
  link_status_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  link_status_code citext,
  PRIMARY KEY (org_id, org_unit_id, coupon_code, product_id)
);
CREATE TABLE product_directory (
  product_directory_id bigint NOT NULL,
  search_term1 citext,
  search_term2 citext,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  search_term1type_code citext,
  search_term2type_code citext,
  PRIMARY KEY (product_directory_id)
);
CREATE TABLE product_discount_category (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  product_id bigint NOT NULL,
  discount_category_code citext NOT NULL,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, discount_category_code, product_id)
);
CREATE TABLE product_discount_detail (
  product_discount_detail_id bigint NOT NULL,
  product_discount_id citext,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  PRIMARY KEY (product_discount_detail_id)
);
CREATE TABLE product_discount (
  product_discount_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  active_flag citext,
  product_org_unit_id citext,
  parent_product citext,
  product_code citext,
  member_parent_product citext,
  member_product_code citext,
  master_customer_id citext,
  sub_customer_id integer,
  qty_from bigint,
  qty_to bigint,
  effective_begin_date timestamp,
  effective_end_date timestamp,
  discount_pct numeric(18,4),
  manual_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  order_level_flag citext,
  flat_amount_flag citext,
  flat_discount_amount numeric(18,4),
  manual_override_flag citext,
  market_code citext,
  purchasing_group citext,
  qty_discount_display_for_online_customers_flag citext,
  rate_code citext,
  product_class_code citext,
  order_method_code citext,
  member_org_unit_id citext,
  rate_structure citext,
  subsystem citext,
  discount_category_code citext,
  customer_class_code citext,
  customer_status_code citext,
  purchasing_group_bill_ship_code citext,
  PRIMARY KEY (product_discount_id, org_id, org_unit_id)
);
CREATE TABLE product_education_ce (
  product_id bigint NOT NULL,
  ce_credits numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ce_credit_type_code citext NOT NULL,
  PRIMARY KEY (product_id, ce_credit_type_code)
);
CREATE TABLE product_education (
  product_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  sponsor_mast_cust citext,
  sponsor_sub_cust integer,
  joint_sponsor_mast_cust citext,
  joint_sponsor_sub_cust integer,
  valid_until_date timestamp,
  generate_exam_id_flag citext,
  generate_password_flag citext,
  proctor_mast_cust citext,
  proctor_sub_cust integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  program_id citext,
  exam_code citext,
  course_code citext,
  activity_type_code citext,
  content_type_code citext,
  passing_grade_code citext,
  exam_type_code citext,
  trn_link_method_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE product_file (
  product_id bigint NOT NULL,
  description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  file_spec citext NOT NULL,
  unc_path citext,
  abs_submission_file_id bigint,
  sort_order integer,
  display_name citext,
  web_enabled_flag citext,
  file_type_code citext NOT NULL,
  PRIMARY KEY (product_id, file_type_code, file_spec)
);
CREATE TABLE product_category (
  product_category_id bigint NOT NULL,
  product_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  resource_id bigint,
  category citext,
  PRIMARY KEY (product_category_id)
);
CREATE TABLE product_image (
  product_id bigint NOT NULL,
  resource_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  display_order integer,
  product_image_type_code citext,
  PRIMARY KEY (product_id, resource_id)
);
CREATE TABLE product_keyword (
  product_keyword_id bigint NOT NULL,
  product_id bigint,
  keyword citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_keyword_id)
);
CREATE TABLE product_mobile_control (
  product_id bigint NOT NULL,
  mobile_begin_date timestamp,
  mobile_end_date timestamp,
  mobile_long_text citext,
  mobile_short_text citext,
  product_url citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id)
);
CREATE TABLE product_mobile_image (
  product_id bigint NOT NULL,
  bitmap_small_image citext,
  bitmap_large_image citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id)
);
CREATE TABLE product_option (
  product_option_id numeric(18,4) NOT NULL,
  product_id bigint,
  option_product_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  product_option1_code citext,
  product_option1_subcode citext,
  product_option2_code citext,
  product_option2_subcode citext,
  PRIMARY KEY (product_option_id)
);
CREATE TABLE product_payment_schedule (
  product_id bigint NOT NULL,
  due_date timestamp NOT NULL,
  percentage_due numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id, due_date)
);
CREATE TABLE product_pricing (
  product_id bigint NOT NULL,
  price_begin_date timestamp NOT NULL,
  price_end_date timestamp,
  min_price numeric(18,4),
  max_price numeric(18,4),
  writeoff_tolerance numeric(18,4),
  price numeric(18,4),
  use_schedule_flag citext,
  fair_market_value numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  pct_fee_amount numeric(18,4),
  use_adv_schedule_flag citext,
  adv_schedule_id citext,
  price_pct numeric(18,4),
  schedule_id citext,
  use_adv_rate_card_pricing_flag citext,
  adv_rate_card_begin_year_code citext,
  adv_rate_card_end_year_code citext,
  display_sale_price_flag citext,
  display_end_date_flag citext,
  comparison_price numeric(18,4),
  rate_code citext NOT NULL,
  pct_calculation_method_code citext,
  currency_code citext NOT NULL,
  rate_structure citext NOT NULL,
  PRIMARY KEY (product_id, rate_structure, rate_code, currency_code, price_begin_date)
);
CREATE TABLE product_quick_pick (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  product_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  fnd_flag citext,
  public_flag citext,
  expiration_date timestamp,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  user_id citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, product_id, user_id)
);
CREATE TABLE product_rate_code (
  product_id bigint NOT NULL,
  descr citext,
  sort_order integer,
  no_of_units integer,
  renew_as_product_code citext,
  active_flag citext,
  ecommerce_flag citext,
  grace_units integer,
  agency_discount_pct numeric(18,4),
  waive_shipping_flag citext,
  back_issues_flag citext,
  prorate_amount_flag citext,
  default_rate_flag citext,
  default_rate_web_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  max_badges integer,
  include_in_audit_flag citext,
  use_adv_schedule_flag citext,
  sales_commission_pct numeric(18,4),
  pct_fee_flag citext,
  adv_fulfills_frequency_flag citext,
  credits_adv_earned_page_flag citext,
  component_package_id bigint,
  agency_commission_pct numeric(18,4),
  rate_code citext NOT NULL,
  short_pay_proc_code citext,
  renew_as_rate_code citext,
  default_ship_via_code citext,
  pay_frequency_code citext,
  audit_type_code citext,
  rate_structure citext NOT NULL,
  renew_as_rate_structure citext,
  premium_type_code citext,
  default_foreign_ship_via_code citext,
  PRIMARY KEY (product_id, rate_structure, rate_code)
);
CREATE TABLE product_related_customer (
  product_id bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  evaluation citext,
  start_time_offset integer,
  duration integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  subsystem citext,
  abs_submission_id bigint,
  abs_submission_author_id bigint,
  presenting_author_flag citext,
  presentation_title citext,
  abstract_id bigint,
  web_enabled_flag citext,
  cusrelation_code citext NOT NULL,
  relation_status_code citext,
  grade_code citext,
  abstract_version_code citext,
  cusrelation_category_code citext,
  PRIMARY KEY (product_id, master_customer_id, sub_customer_id, cusrelation_code)
);
CREATE TABLE product_related_link (
  product_related_link_id bigint NOT NULL,
  product_id bigint NOT NULL,
  display_label citext,
  description citext,
  url_path citext,
  web_enabled_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  sort_order integer,
  active_flag citext,
  url_type citext,
  placement_code citext,
  subsystem citext,
  PRIMARY KEY (product_related_link_id, product_id)
);
CREATE TABLE product_related_role (
  product_id bigint NOT NULL,
  role_code citext NOT NULL,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id, role_code)
);
CREATE TABLE product_relation (
  product_id bigint NOT NULL,
  related_product_id bigint NOT NULL,
  start_date timestamp NOT NULL,
  expiration_date timestamp,
  text_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  relation_type_code citext NOT NULL,
  PRIMARY KEY (product_id, related_product_id, relation_type_code, start_date)
);
CREATE TABLE product_revenue_distribution_master (
  product_id bigint NOT NULL,
  effective_begin_date timestamp NOT NULL,
  linked_product_id bigint NOT NULL,
  effective_end_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  distribution_method_code citext,
  PRIMARY KEY (product_id, effective_begin_date, linked_product_id)
);
CREATE TABLE product_revenue_distribution (
  product_id bigint NOT NULL,
  effective_begin_date timestamp NOT NULL,
  revenue_account citext NOT NULL,
  linked_product_id bigint NOT NULL,
  effective_end_date timestamp,
  deferred_account citext,
  distribution_pct numeric(18,4),
  priority integer,
  minimum_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  distribution_method_code citext,
  PRIMARY KEY (product_id, effective_begin_date, revenue_account, linked_product_id)
);
CREATE TABLE product_seo (
  product_id bigint NOT NULL,
  page_url_mask citext,
  title_content citext,
  description_content citext,
  keywords_content citext,
  twitter_username citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (product_id)
);
CREATE TABLE product_seo_metadata (
  product_id bigint NOT NULL,
  name citext NOT NULL,
  content citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  PRIMARY KEY (product_id, name)
);
CREATE TABLE product_shipping (
  product_id bigint NOT NULL,
  effective_begin_date timestamp NOT NULL,
  effective_end_date timestamp,
  surcharge_amount numeric(18,4),
  override_amount numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ship_via_code citext NOT NULL,
  shipping_calculation_code citext,
  domestic_foreign_flag citext NOT NULL,
  PRIMARY KEY (product_id, ship_via_code, effective_begin_date, domestic_foreign_flag)
);
CREATE TABLE product_social_control_usage (
  product_social_control_usage_id bigint NOT NULL,
  product_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  social_control citext,
  PRIMARY KEY (product_social_control_usage_id)
);
CREATE TABLE product_star_rating (
  product_star_rating_id bigint NOT NULL,
  product_id bigint,
  reviewer_master_customer_id citext,
  reviewer_sub_customer_id integer,
  star_rating numeric(18,4),
  comments citext,
  review_date timestamp,
  order_no citext,
  order_line_no numeric(18,4),
  inappropriate_flag citext,
  inappropriate_flag_date timestamp,
  flagged_by_master_customer_id citext,
  flagged_by_sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  reviewer_last_first_name citext,
  flagged_by_last_first_name citext,
  rating_title citext,
  PRIMARY KEY (product_star_rating_id)
);
CREATE TABLE product_sub_category (
  product_category_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sub_category citext NOT NULL,
  PRIMARY KEY (product_category_id, sub_category)
);
CREATE TABLE product_text (
  product_text_id bigint NOT NULL,
  product_id bigint,
  text citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  text_type_code citext,
  language citext NOT NULL,
  PRIMARY KEY (product_text_id, language)
);
CREATE TABLE product_warehouse_bin (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  warehouse_id citext NOT NULL,
  bin_location citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, warehouse_id, bin_location)
);
CREATE TABLE product_warehouse (
  org_id citext,
  org_unit_id citext,
  warehouse_name citext,
  postal_code citext,
  warehouse_description citext,
  pos_flag citext,
  validate_bins_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  warehouse_id citext,
  country_code citext
);
CREATE TABLE product_web_control (
  product_id bigint NOT NULL,
  active_flag citext,
  taxable_flag citext,
  add_to_cart_flag citext,
  ecommerce_flag citext,
  ecommerce_begin_date timestamp,
  ecommerce_end_date timestamp,
  web_long_text_id bigint,
  web_short_text_id bigint,
  small_image_file_name citext,
  large_image_file_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  members_only_flag citext,
  product_url citext,
  special_promo_begin_date timestamp,
  special_promo_end_date timestamp,
  special_feature_begin_date timestamp,
  special_feature_end_date timestamp,
  special_promo_flag citext,
  special_promo_sort integer,
  special_feature_flag citext,
  special_feature_sort integer,
  graphic_only_flag citext,
  random_display_counter integer,
  require_login_for_purchase_flag citext,
  allow_billme_flag citext,
  display_group_sale_price_flag citext,
  min_group_list_comparison_price numeric(18,4),
  max_group_list_comparison_price numeric(18,4),
  min_group_member_comparison_price numeric(18,4),
  max_group_member_comparison_price numeric(18,4),
  group_sale_end_date timestamp,
  alt1_large_image_file_name citext,
  alt1_small_image_file_name citext,
  alt2_large_image_file_name citext,
  alt2_small_image_file_name citext,
  shippable_flag citext,
  allow_group_purchase_flag citext,
  show_employees_to_non_managers_flag citext,
  default_image_alt_text citext,
  alt1_image_alt_text citext,
  alt2_image_alt_text citext,
  web_shipping_message_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE product (
  product_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  short_name citext,
  long_name citext,
  master_product_flag citext,
  product_type_code citext,
  pricing_method_code citext,
  package_discount_pct numeric(18,4),
  product_class_code citext,
  product_status_code citext,
  product_status_date timestamp,
  unit_of_measure_code citext,
  quantity_per_unit integer,
  available_to_orders_flag citext,
  available_date timestamp,
  expiration_date timestamp,
  renewable_flag citext,
  returnable_flag citext,
  standing_order_backiss_flag citext,
  last_sold_date timestamp,
  cum_sold_qty bigint,
  ytd_sold_qty bigint,
  description_text_id bigint,
  campaign_exclusive_flag citext,
  fund_exclusive_flag citext,
  appeal_exclusive_flag citext,
  valid_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  product_url citext,
  create_transaction_flag citext,
  members_only_flag citext,
  direct_price_update_flag citext,
  package_selection_type_code citext,
  eligible_for_commission_flag citext,
  segment_rule_code citext,
  segment_qualifier1 citext,
  segment_qualifier2 citext,
  segment_control_flag citext,
  segment_descr citext,
  subsystem citext,
  product_sub_line citext,
  appeal citext,
  campaign citext,
  fund citext,
  course_code citext,
  exam_code citext,
  zeroprice_flag citext,
  eligible_for_agency_commission_flag citext,
  product_mgr_email citext,
  has_assigned_sales_rep_flag citext,
  donation_flag citext,
  currency_lock_code citext,
  one_price_only_flag citext,
  exclude_from_discount_flag citext,
  primary_search_group citext,
  mtg_badge_config_master_id bigint,
  questionnaire_title citext,
  questionnaire_active_flag citext,
  eligible_for_free_shipping_flag citext,
  credit_card_billing_descr citext,
  credit_card_phone_billing_descr citext,
  credit_card_url_billing_descr citext,
  credit_card_city_billing_descr citext,
  use_product_class_conf_text_flag citext,
  order_conf_text citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE rate_structure_default_rate (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  def_rate_structure_rate_flag citext,
  rate_structure citext NOT NULL,
  default_rate_code citext NOT NULL,
  subsystem citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, rate_structure, subsystem, default_rate_code)
);
CREATE TABLE rate_structure_default (
  rate_structure_default_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  description citext,
  active_flag citext,
  master_customer_id citext,
  sub_customer_id integer,
  member_parent_product citext,
  member_product_code citext,
  parent_master_customer_id citext,
  parent_sub_customer_id integer,
  parent_member_parent_product citext,
  parent_member_product_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  limit_associate_members_flag citext,
  include_subsidiaries_flag citext,
  adv_purchase_since_date timestamp,
  adv_value numeric(18,4),
  adv_parent_product citext,
  adv_product_code citext,
  adv_ytd_amount numeric(18,4),
  adv_fytd_amount numeric(18,4),
  adv_cum_amount numeric(18,4),
  xbt_since_date timestamp,
  xbt_priority_value bigint,
  xbt_parent_product citext,
  xbt_product_code citext,
  xbt_total_shows bigint,
  xbt_consecutive_shows bigint,
  fnd_recognition_since_date timestamp,
  limit_employee_members_flag citext,
  purchasing_group citext,
  parent_purchasing_group citext,
  fnd_recognition_structure citext,
  fnd_customer_type_code citext,
  rate_structure citext,
  bill_ship_code citext,
  customer_class_code citext,
  customer_status_code citext,
  parent_customer_class_code citext,
  parent_customer_status_code citext,
  fnd_campaign citext,
  fnd_appeal citext,
  fnd_fund citext,
  member_org_unit_id citext,
  parent_member_org_unit_id citext,
  fnd_recognition_level citext,
  world_bank_region_code citext,
  PRIMARY KEY (rate_structure_default_id)
);
CREATE TABLE rate_structure (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  descr citext,
  sort_order integer,
  default_structure_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  member_price_flag citext,
  rate_structure citext NOT NULL,
  can_purchase_member_products_flag citext,
  PRIMARY KEY (org_id, org_unit_id, rate_structure)
);
CREATE TABLE trs_appl_file (
  application citext NOT NULL,
  file_seq integer NOT NULL,
  file_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  file_type_code citext,
  print_style_code citext,
  PRIMARY KEY (application, file_seq)
);
CREATE TABLE trs_application_link (
  report_id citext NOT NULL,
  application citext NOT NULL,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  application_personify citext,
  report_category_code citext,
  PRIMARY KEY (report_id, application)
);
CREATE TABLE trs_appl_parameter (
  application citext NOT NULL,
  parameter_name citext NOT NULL,
  param_caption citext,
  display_order integer,
  help_text citext,
  default_value citext,
  param_length integer,
  list_sql citext,
  advanced_param_flag citext,
  spell_check_flag citext,
  multi_select_flag citext,
  datafield_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  read_only_flag citext,
  required_flag citext,
  api_property_name citext,
  datatype_code citext,
  param_size_code citext,
  controltype_code citext,
  convert_case_code citext,
  webclient_controltype_code citext,
  PRIMARY KEY (application, parameter_name)
);
CREATE TABLE trs_appl_table (
  application citext NOT NULL,
  table_name citext NOT NULL,
  seq_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  trs_job_id_column_name citext,
  subsystem citext,
  PRIMARY KEY (application, table_name)
);
CREATE TABLE trs_application (
  application citext NOT NULL,
  program_name citext,
  help_text citext,
  job_priority integer,
  allow_kill_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  allow_concurrent_runs_flag citext,
  is_org_level_report_flag citext,
  application_type_code citext,
  submit_type_code citext,
  PRIMARY KEY (application)
);
CREATE TABLE trs_job_file (
  file_seq integer NOT NULL,
  trs_job_id bigint NOT NULL,
  file_name citext,
  printer_name citext,
  print_flag citext,
  copies integer,
  delete_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  bo_job_id integer,
  file_type_code citext,
  print_style_code citext,
  PRIMARY KEY (file_seq, trs_job_id)
);
CREATE TABLE trs_job_parameter (
  trs_job_id bigint NOT NULL,
  parameter_name citext NOT NULL,
  parameter_value citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  PRIMARY KEY (trs_job_id, parameter_name)
);
CREATE TABLE trs_job_queue (
  job_queue_name citext,
  active_flag citext,
  jobs_on_hold_flag citext,
  ip_address citext,
  max_jobs_allowed integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  default_queue_flag citext,
  job_queue citext NOT NULL,
  PRIMARY KEY (job_queue)
);
CREATE TABLE trs_job_status (
  trs_job_status_id bigint NOT NULL,
  trs_job_id bigint,
  status_timestamp timestamp,
  description citext,
  log_message citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  status_code citext,
  PRIMARY KEY (trs_job_status_id)
);
CREATE TABLE trs_job (
  trs_job_id bigint NOT NULL,
  application citext,
  org_id citext,
  org_unit_id citext,
  description citext,
  job_priority integer,
  parent_job_id bigint,
  desired_start_time timestamp,
  start_time timestamp,
  end_time timestamp,
  submitted_by citext,
  os_process_id integer,
  printer_name citext,
  purge_job_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext,
  status_code citext,
  job_queue citext,
  PRIMARY KEY (trs_job_id)
);
CREATE TABLE trs_printer (
  printer_name citext NOT NULL,
  printer_unc_path citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (printer_name)
);
CREATE TABLE trs_run_date (
  application citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  last_run_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (application, org_id, org_unit_id)
);
CREATE TABLE trs_schedule_setup (
  trs_schedule_setup_id bigint NOT NULL,
  application citext,
  org_id citext,
  org_unit_id citext,
  submit_by_user citext,
  schedule_start_date timestamp,
  schedule_end_date timestamp,
  submited_job_count bigint,
  last_run_trs_job_id bigint,
  last_run_date timestamp,
  next_run_date timestamp,
  hourly_every_nth integer,
  daily_every_nth integer,
  weekly_every_nth integer,
  weekly_monday_flag citext,
  weekly_tuesday_flag citext,
  weekly_wednesday_flag citext,
  weekly_thursday_flag citext,
  weekly_friday_flag citext,
  weekly_saturday_flag citext,
  weekly_sunday_flag citext,
  monthly_nth_day_num integer,
  monthly_every_nth integer,
  monthly_every_nth2 integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  processing_flag citext,
  setup_code citext,
  schedule_pattern_code citext,
  daily_recur_method citext,
  monthly_recur_method citext,
  monthly_nth_code citext,
  monthly_nth_day_code citext,
  PRIMARY KEY (trs_schedule_setup_id)
);
CREATE TABLE trs_user_file_base (
  application citext NOT NULL,
  file_seq integer NOT NULL,
  file_name citext,
  file_location citext,
  printer_name citext,
  print_flag citext,
  copies numeric(18,4),
  delete_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext NOT NULL,
  file_type_code citext,
  print_style_code citext,
  PRIMARY KEY (application, setup_code, file_seq)
);
CREATE TABLE trs_user_file (
  application citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  file_seq integer NOT NULL,
  file_name citext,
  file_location citext,
  printer_name citext,
  print_flag citext,
  copies integer,
  delete_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext NOT NULL,
  file_type_code citext,
  print_style_code citext,
  PRIMARY KEY (application, org_id, org_unit_id, setup_code, file_seq)
);
CREATE TABLE trs_user_parameter_base (
  application citext NOT NULL,
  parameter_name citext NOT NULL,
  default_value citext,
  help_text citext,
  prompt_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext NOT NULL,
  PRIMARY KEY (application, setup_code, parameter_name)
);
CREATE TABLE trs_user_parameter (
  application citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  parameter_name citext NOT NULL,
  default_value citext,
  help_text citext,
  prompt_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext NOT NULL,
  PRIMARY KEY (application, org_id, org_unit_id, setup_code, parameter_name)
);
CREATE TABLE trs_user_setup_base (
  application citext NOT NULL,
  printer_name citext,
  description citext,
  help_text citext,
  job_priority integer,
  parent_application citext,
  link_active_flag citext,
  public_flag citext,
  purge_job_flag citext,
  default_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext NOT NULL,
  job_queue citext,
  parent_setup_code citext,
  PRIMARY KEY (application, setup_code)
);
CREATE TABLE trs_user_setup (
  application citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  help_text citext,
  job_priority integer,
  link_active_flag citext,
  on_failure_allow_next_job_flag citext,
  public_flag citext,
  purge_job_flag citext,
  default_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  setup_code citext NOT NULL,
  parent_setup_code citext,
  job_queue citext,
  printer_name citext,
  parent_application citext,
  PRIMARY KEY (application, org_id, org_unit_id, setup_code)
);
CREATE TABLE rbs_object_permission (
  namespace_id citext NOT NULL,
  object_id citext NOT NULL,
  group_id citext NOT NULL,
  permission_id citext NOT NULL,
  active_flag citext,
  allow_flag citext,
  deny_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (namespace_id, object_id, group_id, permission_id)
);
CREATE TABLE rbs_group (
  group_id citext NOT NULL,
  group_name citext,
  group_description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (group_id)
);
CREATE TABLE rbs_group_member (
  unique_id citext NOT NULL,
  group_id citext,
  user_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (unique_id)
);
CREATE TABLE rbs_namespace (
  namespace_id citext NOT NULL,
  namespace_name citext,
  namespace_description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (namespace_id)
);
CREATE TABLE rbs_object_property (
  namespace_id citext NOT NULL,
  object_id citext NOT NULL,
  object_property_id citext NOT NULL,
  object_property_name citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (namespace_id, object_id, object_property_id)
);
CREATE TABLE rbs_object_type (
  type_id citext NOT NULL,
  description citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (type_id)
);
CREATE TABLE rbs_permission (
  permission_id citext NOT NULL,
  permission_name citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (permission_id)
);
CREATE TABLE rbs_user_option (
  user_id citext NOT NULL,
  segment_control_flag citext,
  language citext,
  super_user_flag citext,
  show_portal_flag citext,
  show_wizard_intro_flag citext,
  security_level integer,
  broadcast_user_id citext,
  broadcast_password citext,
  reply_to_email_address citext,
  fax_email_address citext,
  fax_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (user_id)
);
CREATE TABLE rbs_user_org_unit_permission (
  user_id citext NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  active_flag citext,
  default_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (user_id, org_id, org_unit_id)
);
CREATE TABLE rbs_user (
  user_id citext NOT NULL,
  password citext,
  username citext,
  description citext,
  active_flag citext,
  last_login_datetime timestamp,
  last_logout_datetime timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id numeric(18,4) DEFAULT 0,
  PRIMARY KEY (user_id)
);
CREATE TABLE sfa_sales_rep_goal (
  sfa_sales_rep_goal_id bigint NOT NULL,
  sfa_sales_rep_id bigint,
  subsystem citext,
  begin_date timestamp,
  end_date timestamp,
  goal_amount numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  goal_period_code citext,
  PRIMARY KEY (sfa_sales_rep_goal_id)
);
CREATE TABLE sfa_sales_rep_subsystem (
  sfa_sales_rep_subsystem_id bigint NOT NULL,
  sfa_sales_rep_id bigint,
  active_flag citext,
  begin_date timestamp,
  end_date timestamp,
  commission_pct numeric(18,4),
  commission_split_pct numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  earns_sales_commission_flag citext,
  commission_split_calc_code citext,
  subsystem citext,
  PRIMARY KEY (sfa_sales_rep_subsystem_id)
);
CREATE TABLE sfa_sales_rep (
  sfa_sales_rep_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  sales_rep_status_date timestamp,
  user_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sales_rep_class_code citext,
  sales_rep_role_code citext,
  sales_rep_status_code citext,
  PRIMARY KEY (sfa_sales_rep_id)
);
CREATE TABLE sfa_sales_territory (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  sales_territory citext NOT NULL,
  sales_territory_descr citext,
  sales_territory_group_level_no integer,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  sales_territory_status_date timestamp,
  current_parent_sales_territory citext,
  sales_territory_type_code citext,
  product_sales_type_code citext,
  sales_rep_source_code citext,
  sales_territory_group_code citext,
  commission_pct_rule_code citext,
  sales_territory_status_code citext,
  sales_territory_category_code citext,
  subsystem citext,
  PRIMARY KEY (org_id, org_unit_id, sales_territory)
);
CREATE TABLE sfa_sales_territory_goal (
  sfa_sales_territory_goal_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  sales_territory citext,
  begin_date timestamp,
  end_date timestamp,
  goal_amount numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  goal_period_code citext,
  PRIMARY KEY (sfa_sales_territory_goal_id)
);
CREATE TABLE sfa_sales_territory_hierarchy (
  sfa_sales_territory_hierarchy_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  sales_territory citext,
  related_sales_territory citext,
  related_sales_territory_group_level_no integer,
  begin_date timestamp,
  end_date timestamp,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  related_sales_territory_group_code citext,
  PRIMARY KEY (sfa_sales_territory_hierarchy_id)
);
CREATE TABLE sfa_sales_territory_mapping (
  sfa_sales_territory_mapping_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  sales_territory citext,
  mapping_status_date timestamp,
  map_to_address_flag citext,
  map_to_customer_class_flag citext,
  map_to_customer_demographic_flag citext,
  continent_code citext,
  country_code citext,
  state_code citext,
  main_city citext,
  city citext,
  county citext,
  congressional_district citext,
  school_district citext,
  commission_district citext,
  ward_district citext,
  assembly_district citext,
  begin_postal_code citext,
  end_postal_code citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  mapping_status_code citext,
  address_level_mapping_code citext,
  census_region_code citext,
  census_division_code citext,
  customer_class_code citext,
  cus_demographic_code citext,
  cus_demographic_subcode citext,
  PRIMARY KEY (sfa_sales_territory_mapping_id)
);
CREATE TABLE sfa_sales_territory_sales_rep_goal (
  sfa_sales_territory_sales_rep_goal_id bigint NOT NULL,
  sfa_sales_territory_sales_rep_id bigint,
  org_id citext,
  org_unit_id citext,
  sales_territory citext,
  sfa_sales_rep_id bigint,
  begin_date timestamp,
  end_date timestamp,
  goal_amount numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  goal_period_code citext,
  PRIMARY KEY (sfa_sales_territory_sales_rep_goal_id)
);
CREATE TABLE sfa_sales_territory_sales_rep (
  sfa_sales_territory_sales_rep_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  sales_territory citext,
  sfa_sales_rep_id bigint,
  subsystem citext,
  begin_date timestamp,
  end_date timestamp,
  earns_commission_flag citext,
  commission_pct numeric(18,4),
  commission_split_pct numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  active_flag citext,
  sfa_sales_rep_subsystem_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  sales_rep_role_code citext,
  commission_split_calc_code citext,
  PRIMARY KEY (sfa_sales_territory_sales_rep_id)
);
CREATE TABLE sec_menu_item (
  sec_menu_group_id bigint NOT NULL,
  menu_item citext NOT NULL,
  display_seqn integer,
  application citext,
  icon_file citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (sec_menu_group_id, menu_item)
);
CREATE TABLE sec_appl_operation (
  application citext NOT NULL,
  tab_level1 citext NOT NULL,
  tab_level2 citext NOT NULL,
  tab_level3 citext NOT NULL,
  operation citext NOT NULL,
  operation_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (application, tab_level1, tab_level2, tab_level3, operation)
);
CREATE TABLE sec_appl_tab (
  application citext NOT NULL,
  tab_level1 citext NOT NULL,
  tab_level2 citext NOT NULL,
  tab_level3 citext NOT NULL,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  context_help_id citext,
  PRIMARY KEY (application, tab_level1, tab_level2, tab_level3)
);
CREATE TABLE sec_application (
  application citext NOT NULL,
  application_descr citext,
  icon_file citext,
  allow_customization_flag citext,
  allow_dynamic_forms_flag citext,
  batch_application_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  web_appl_flag citext,
  web_appl_url citext,
  context_help_id citext,
  subsystem citext,
  PRIMARY KEY (application)
);
CREATE TABLE sec_group_member (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  user_id citext NOT NULL,
  user_group citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, user_id, user_group)
);
CREATE TABLE sec_group_privilege (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  operation citext NOT NULL,
  user_group citext NOT NULL,
  application citext NOT NULL,
  tab_level1 citext NOT NULL,
  tab_level2 citext NOT NULL,
  tab_level3 citext NOT NULL,
  operation_privilege integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  context_help_id citext,
  PRIMARY KEY (org_id, org_unit_id, operation, user_group, application, tab_level1, tab_level2, tab_level3)
);
CREATE TABLE sec_menu_favorite (
  user_id citext NOT NULL,
  menu_item citext NOT NULL,
  display_seqn integer,
  application citext,
  icon_file citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (user_id, menu_item)
);
CREATE TABLE sec_menu_group_access (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  user_group citext NOT NULL,
  sec_menu_group_id bigint NOT NULL,
  access_privilege integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, user_group, sec_menu_group_id)
);
CREATE TABLE sec_menu_group (
  sec_menu_group_id bigint NOT NULL,
  menu_group citext,
  display_seqn integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (sec_menu_group_id)
);
CREATE TABLE sec_user_group (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  user_group citext NOT NULL,
  user_group_descr citext,
  allow_company_change_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, user_group)
);
CREATE TABLE sec_user (
  user_id citext NOT NULL,
  org_id citext,
  org_unit_id citext,
  language citext,
  user_password citext,
  user_descr citext,
  active_flag citext,
  security_level citext,
  security_override_flag citext,
  show_portal_flag citext,
  email_address citext,
  super_user_flag citext,
  show_wizard_intro_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  segment_control_flag citext,
  broadcast_user_id citext,
  broadcast_password citext,
  mrm_user_option_code_1 citext,
  mrm_user_option_code_2 citext,
  mrm_user_option_code_3 citext,
  PRIMARY KEY (user_id)
);
CREATE TABLE spk_appearance (
  cus_speaker_engagement_id bigint NOT NULL,
  master_customer_id citext,
  sub_customer_id integer,
  appearance_date timestamp,
  group_event citext,
  location citext,
  title citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (cus_speaker_engagement_id)
);
CREATE TABLE spk_customer (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  allow_publish_flag citext,
  allow_record_flag citext,
  allow_photograph_flag citext,
  allow_interview_flag citext,
  std_honorarium citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (master_customer_id, sub_customer_id)
);
CREATE TABLE sub_article_author (
  sub_article_author_id bigint NOT NULL,
  sub_article_id bigint,
  author_mast_cust citext,
  author_sub_cust integer,
  author_name citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  author_participation_code citext,
  PRIMARY KEY (sub_article_author_id)
);
CREATE TABLE sub670_records_to_process (
  sub670_records_to_process_idn numeric(18,4) NOT NULL,
  trs_job_id bigint,
  merge_id citext,
  subsystem citext,
  order_no citext,
  order_line_no numeric(18,4),
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (sub670_records_to_process_idn)
);
CREATE TABLE sub670_skipped_records ();
CREATE TABLE sub670_processed_records (
  trs_job_id bigint NOT NULL,
  record_no bigint NOT NULL,
  merge_id citext,
  subsystem citext,
  org_id citext,
  org_unit_id citext,
  order_no citext,
  order_line_no numeric(18,4),
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  ship_address_id bigint,
  parent_product citext,
  product_code citext,
  order_qty bigint,
  start_issue bigint,
  end_issue bigint,
  issue_seq bigint,
  supplement_seq bigint,
  issue_date timestamp,
  issue_descr citext,
  grace_units bigint,
  order_start_date timestamp,
  order_end_date timestamp,
  consolidation_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  concurrency_id bigint DEFAULT 0,
  start_supplement bigint,
  end_supplement bigint,
  last_grace_issue bigint,
  last_grace_supplement bigint,
  rate_structure citext,
  rate_code citext,
  fulfill_status_code citext,
  ship_via_code citext,
  zone_id citext,
  PRIMARY KEY (trs_job_id, record_no)
);
CREATE TABLE sub671_processed_records (
  trs_job_id bigint NOT NULL,
  record_no bigint NOT NULL,
  subsystem citext,
  org_id citext,
  org_unit_id citext,
  order_no citext,
  order_line_no numeric(18,4),
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  ship_address_id bigint,
  parent_product citext,
  product_code citext,
  order_qty bigint,
  start_issue bigint,
  end_issue bigint,
  issue_seq bigint,
  supplement_seq bigint,
  issue_date timestamp,
  issue_descr citext,
  grace_units bigint,
  order_start_date timestamp,
  order_end_date timestamp,
  consolidation_id citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  concurrency_id bigint DEFAULT 0,
  start_supplement bigint,
  end_supplement bigint,
  last_grace_issue bigint,
  last_grace_supplement bigint,
  rate_structure citext,
  rate_code citext,
  fulfill_status_code citext,
  ship_via_code citext,
  zone_id citext,
  PRIMARY KEY (trs_job_id, record_no)
);
CREATE TABLE sub_article (
  sub_article_id bigint NOT NULL,
  product_id bigint,
  issue_seq bigint,
  supplement_seq bigint,
  title citext,
  page_no integer,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  article_class_code citext,
  PRIMARY KEY (sub_article_id)
);
CREATE TABLE sub_audit_history (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  parent_product citext NOT NULL,
  statement_date timestamp NOT NULL,
  post_expire numeric(18,4),
  average_annual_price numeric(18,4),
  qualified_non_paid numeric(18,4),
  circulation_claim_year numeric(18,4),
  qualified_paid numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, parent_product, statement_date)
);
CREATE TABLE sub_audit_new_renew_detail (
  sub_audit_new_renew_detail_id bigint NOT NULL,
  sub_audit_new_renew_id bigint,
  statement_date timestamp,
  paragraph citext,
  detail1 citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (sub_audit_new_renew_detail_id)
);
CREATE TABLE sub_audit_new_renew (
  sub_audit_new_renew_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  issue_date timestamp,
  order_no citext,
  order_line_no numeric(18,4),
  order_date timestamp,
  renewal_date timestamp,
  cycle_begin_date timestamp,
  cycle_end_date timestamp,
  new_renew_flag citext,
  order_qty bigint,
  rate_structure citext,
  price numeric(18,4),
  length numeric(18,4),
  issues numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  audit_agency_code citext,
  mbr_sub_code citext,
  rate_code citext,
  qualification_code citext,
  how_ordered_code citext,
  incentive_code citext,
  PRIMARY KEY (sub_audit_new_renew_id)
);
CREATE TABLE sub_audit_region_detail (
  sort_order integer,
  descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  audit_region_code citext NOT NULL,
  audit_agency_code citext NOT NULL,
  country_code citext NOT NULL,
  state_code citext NOT NULL,
  PRIMARY KEY (audit_agency_code, audit_region_code, country_code, state_code)
);
CREATE TABLE sub_audit_region_master (
  audit_region_break_code citext,
  descr citext,
  sort_order integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  audit_region_code citext,
  audit_agency_code citext
);
CREATE TABLE sub_audit_stats (
  sub_audit_stats_id bigint NOT NULL,
  sub_issue_fulfillment_id bigint,
  address_label citext,
  base_extended_amount numeric(18,4),
  base_unit_price numeric(18,4),
  base_total_amount numeric(18,4),
  cycle_begin_date timestamp,
  cycle_end_date timestamp,
  payment_total numeric(18,4),
  last_payment_date timestamp,
  qualified_flag citext,
  qualified_paid_flag citext,
  qual_date timestamp,
  qual_batch citext,
  industry_qual_date timestamp,
  company_qual_date timestamp,
  job_title_qual_date timestamp,
  job_function_qual_date timestamp,
  sic_qual_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  org_id citext,
  org_unit_id citext,
  nth_control_seq integer,
  paid_flag citext,
  order_date timestamp,
  subscription_length numeric(18,4),
  order_qty bigint,
  rate_amount numeric(18,4),
  post_expire_flag citext,
  country_code citext,
  state_code citext,
  postal_code citext,
  qualification_date timestamp,
  add_flag citext,
  audit_region_break_code citext,
  customer_class_code citext,
  customer_status_code citext,
  line_status_code citext,
  fulfill_status_code citext,
  rate_structure citext,
  rate_code citext,
  qual_method_code citext,
  industry_code citext,
  company_size_code citext,
  job_title_code citext,
  job_function_code citext,
  sic_code citext,
  market_code citext,
  order_line_status citext,
  qualification_method_code citext,
  qualification_source_code citext,
  qualification_code citext,
  address_analysis_code citext,
  audit_type_code citext,
  audit_region_code citext,
  audit_region_sub_code citext,
  PRIMARY KEY (sub_audit_stats_id)
);
CREATE TABLE sub_audit_stats_detail (
  sub_audit_stats_detail_id bigint NOT NULL,
  sub_audit_stats_id bigint,
  statement_date timestamp,
  paragraph citext,
  detail1 citext,
  detail2 citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (sub_audit_stats_detail_id)
);
CREATE TABLE sub_issue_fulfillment (
  sub_issue_fulfillment_id bigint NOT NULL,
  product_id bigint,
  issue_seq bigint,
  supplement_seq bigint,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  master_customer_id citext,
  sub_customer_id integer,
  cus_address_id bigint,
  subsystem citext,
  order_no citext,
  order_line_no integer,
  fulfilled_qty bigint,
  fulfill_date timestamp,
  revenue_recog_txn bigint,
  revenue_amount numeric(18,4),
  trs_job_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  issue_date timestamp,
  order_address_history_id bigint,
  print_edition_flag citext,
  digital_edition_flag citext,
  digital_subscriber_email_address citext,
  address_type_code citext,
  sub_rate_structure citext,
  sub_rate_code citext,
  issue_fulfill_type_code citext,
  transfer_print_digital_code citext,
  PRIMARY KEY (sub_issue_fulfillment_id)
);
CREATE TABLE sub_issue (
  product_id bigint NOT NULL,
  issue_seq bigint NOT NULL,
  supplement_seq bigint NOT NULL,
  volume integer,
  issue citext,
  descr citext,
  issue_date timestamp,
  fulfill_date timestamp,
  mail_date timestamp,
  ordered_qty bigint,
  damaged_qty bigint,
  fulfilled_qty bigint,
  back_issues_qty bigint,
  single_copy_qty bigint,
  available_qty bigint,
  pages integer,
  start_page integer,
  adv_pages integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  adv_display_ad_pages integer,
  adv_classified_ad_pages integer,
  ad_space_close_date timestamp,
  digital_file_due_date timestamp,
  art_due_date timestamp,
  copy_due_date timestamp,
  camera_ready_due_date timestamp,
  replacement_qty bigint,
  PRIMARY KEY (product_id, issue_seq, supplement_seq)
);
CREATE TABLE sub_postal_zone_detail (
  sub_postal_zone_detail_id bigint NOT NULL,
  dest_postal_low citext,
  dest_postal_high citext,
  cost numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  zone_id citext,
  ship_via_code citext,
  ship_location_code citext,
  ship_country_code citext,
  dest_country_code citext,
  state_code citext,
  PRIMARY KEY (sub_postal_zone_detail_id)
);
CREATE TABLE sub_postal_zone_master (
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ship_via_code citext NOT NULL,
  ship_location_code citext NOT NULL,
  ship_country_code citext NOT NULL,
  PRIMARY KEY (ship_via_code, ship_country_code, ship_location_code)
);
CREATE TABLE sub_product (
  product_id bigint NOT NULL,
  renew_window_number integer,
  cutoff_window_number integer,
  special_shipping_flag citext,
  default_grace_units integer,
  start_date_chng_flag citext,
  end_date_chng_flag citext,
  industry_flag citext,
  job_title_flag citext,
  job_function_flag citext,
  company_size_flag citext,
  sic_code_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  update_trn_service_date_flag citext,
  icn_code citext,
  digital_edition_flag citext,
  print_edition_flag citext,
  field_served citext,
  automate_qualification_data_flag citext,
  provide_digital_alert_opt_out_flag citext,
  fulfillment_type_code citext,
  renew_window_code citext,
  cutoff_window_code citext,
  start_issue_code citext,
  audit_agency_code citext,
  shipping_location citext,
  shipping_country citext,
  frequency_code citext,
  PRIMARY KEY (product_id)
);
CREATE TABLE sub_qual_detail (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  product_id bigint NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  qualification_date timestamp NOT NULL,
  qualification_batch citext,
  qualification_section citext NOT NULL,
  qualification_section_code citext NOT NULL,
  qualification_section_subcode citext NOT NULL,
  PRIMARY KEY (master_customer_id, sub_customer_id, product_id, qualification_date, qualification_section, qualification_section_code, qualification_section_subcode)
);
CREATE TABLE sub_qual_master (
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  product_id bigint NOT NULL,
  responder_name citext,
  personal_info citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  qualification_date timestamp NOT NULL,
  qualification_batch citext,
  org_id citext,
  org_unit_id citext,
  parent_product citext,
  product_code citext,
  industry_code citext,
  company_size_code citext,
  job_title_code citext,
  job_function_code citext,
  sic_code citext,
  qualification_method_code citext,
  qualification_source_code citext,
  audit_agency_code citext,
  PRIMARY KEY (master_customer_id, sub_customer_id, product_id, qualification_date)
);
CREATE TABLE sub_qual_method_mapping (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  order_method_code citext NOT NULL,
  qualification_method_code citext,
  record_type citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, order_method_code, record_type)
);
CREATE TABLE trn_ce_type_mapping (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  country_code citext NOT NULL,
  ce_credit_type_code citext NOT NULL,
  state_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, ce_credit_type_code, country_code, state_code)
);
CREATE TABLE trn_course_ce (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  ce_credits numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  course_code citext NOT NULL,
  ce_credit_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, course_code, ce_credit_type_code)
);
CREATE TABLE trn_course (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  certified_flag citext,
  expiration_date timestamp,
  course_code citext NOT NULL,
  course_type_code citext,
  status_code citext,
  PRIMARY KEY (org_id, org_unit_id, course_code)
);
CREATE TABLE trn_cus_control (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  official_transcripts_purchased integer,
  official_transcripts_printed integer,
  total_transcripts_printed integer,
  sub_service_until_date timestamp,
  last_print_date timestamp,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (org_id, org_unit_id, master_customer_id, sub_customer_id)
);
CREATE TABLE trn_cus_transcript (
  trn_cus_transcript_id bigint NOT NULL,
  org_unit_id citext,
  org_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  program_title citext,
  product_id bigint,
  upload_batch_id citext,
  sponsor_mast_cust citext,
  sponsor_sub_cust integer,
  sponsor_name citext,
  joint_sponsor_mast_cust citext,
  joint_sponsor_sub_cust integer,
  joint_sponsor_name citext,
  location_name citext,
  ce_credits numeric(18,4),
  related_product_description citext,
  start_date timestamp,
  end_date timestamp,
  order_no citext,
  order_line_no bigint,
  trn_verify_flag citext,
  certificate_date timestamp,
  certificate_printed_by_user citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  ce_credit_date timestamp,
  sub_program citext,
  test_version citext,
  attendance_flag citext,
  exam_code citext,
  course_code citext,
  program_id citext,
  exam_form_id citext,
  ad_hoc_activity_descr citext,
  requirement_id citext,
  course_type_code citext,
  ce_credit_type_code citext,
  activity_type_code citext,
  content_type_code citext,
  certification_code citext,
  pass_fail_code citext,
  transcript_status_code citext,
  grade_code citext,
  PRIMARY KEY (trn_cus_transcript_id)
);
CREATE TABLE trn_exam_ce (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  ce_credits numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  exam_code citext NOT NULL,
  ce_credit_type_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, exam_code, ce_credit_type_code)
);
CREATE TABLE trn_exam_detail (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  test_code citext NOT NULL,
  exam_code citext NOT NULL,
  PRIMARY KEY (org_id, org_unit_id, exam_code, test_code)
);
CREATE TABLE trn_exam (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  exam_code citext NOT NULL,
  expiration_date timestamp,
  exam_type_code citext,
  exam_status_code citext,
  PRIMARY KEY (org_id, org_unit_id, exam_code)
);
CREATE TABLE trn_product (
  product_id bigint NOT NULL,
  official_transcript_limit integer,
  time_limit_on_service integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (product_id)
);
CREATE TABLE trn_program_ce (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  ce_credits_allowed numeric(18,4),
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  program_id citext NOT NULL,
  ce_credit_type_code citext NOT NULL,
  credit_method_code citext,
  PRIMARY KEY (org_id, org_unit_id, program_id, ce_credit_type_code)
);
CREATE TABLE trn_program_exam (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  program_id citext NOT NULL,
  exam_code citext NOT NULL,
  passing_grade_code citext,
  PRIMARY KEY (org_id, org_unit_id, program_id, exam_code)
);
CREATE TABLE trn_program (
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  program_title citext,
  start_date timestamp,
  end_date timestamp,
  valid_until_date timestamp,
  product_id bigint,
  subsystem citext,
  parent_product citext,
  product_code citext,
  approved_program_flag citext,
  related_product_description citext,
  sponsor_mast_cust citext,
  sponsor_sub_cust integer,
  sponsor_name citext,
  joint_sponsor_mast_cust citext,
  joint_sponsor_sub_cust integer,
  joint_sponsor_name citext,
  location_mast_cust citext,
  location_sub_cust integer,
  location_name citext,
  sub_issue_date timestamp,
  sub_issue_seq bigint,
  record_ce_on_purchase_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  include_sub_product_flag citext,
  program_id citext NOT NULL,
  course_code citext,
  exam_code citext,
  activity_type_code citext,
  content_type_code citext,
  passing_grade_code citext,
  related_product_type_code citext,
  test_code citext,
  PRIMARY KEY (org_id, org_unit_id, program_id)
);
CREATE TABLE trn_uploadascii (
  trs_job_id bigint,
  upload_batch_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  last_name citext,
  option_1 citext,
  option_2 citext,
  sub_program citext,
  parent_product citext,
  ce_credits numeric(18,4),
  ce_credit_date timestamp,
  result citext,
  attendance_flag citext,
  test_version citext,
  error_description citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  program_linked_code citext,
  program_id citext,
  grade_code citext,
  ce_credit_type_code citext,
  sequence_no bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  ad_hoc_activity_descr citext,
  pass_fail_code citext,
  PRIMARY KEY (sequence_no)
);
CREATE TABLE trn_upload (
  sequence_no bigint NOT NULL,
  job_id bigint,
  upload_batch_id citext,
  org_id citext,
  org_unit_id citext,
  program_title citext,
  sub_program citext,
  ad_hoc_activity_descr citext,
  ce_credits numeric(18,4),
  ce_credit_date timestamp,
  master_customer_id citext,
  sub_customer_id integer,
  last_name citext,
  order_no citext,
  order_line_no integer,
  product_id bigint,
  attendance_flag citext,
  test_version citext,
  comments citext,
  upload_status_description citext,
  uploaded_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  exam_form_id citext,
  program_id citext,
  ce_credit_type_code citext,
  exam_code citext,
  course_code citext,
  start_date timestamp,
  end_date timestamp,
  location_name citext,
  pass_fail_code citext,
  transcript_status_code citext,
  grade_code citext,
  PRIMARY KEY (sequence_no)
);
CREATE TABLE vol_event_job (
  vol_event_job_id bigint NOT NULL,
  vol_event_id bigint,
  org_id citext,
  org_unit_id citext,
  job_descr citext,
  job_start_date timestamp,
  job_end_date timestamp,
  hourly_rate numeric(18,4),
  volunteers_qty bigint,
  volunteers_assigned_qty bigint,
  volunteers_confirmed_qty bigint,
  volunteers_unassigned_qty bigint,
  primary_contact_mast_cust citext,
  primary_contact_sub_cust integer,
  primary_contact_phone citext,
  primary_contact_email citext,
  job_location citext,
  job_location_addr citext,
  job_city citext,
  job_country_code citext,
  publish_to_web_flag citext,
  include_in_schedule_flag citext,
  check_for_schedule_conflicts_flag citext,
  required_minimum_hours numeric(18,4),
  update_hours_worked_flag citext,
  default_daily_hours_qty numeric(18,4),
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  monday_flag citext,
  tuesday_flag citext,
  wednesday_flag citext,
  thursday_flag citext,
  friday_flag citext,
  saturday_flag citext,
  sunday_flag citext,
  job_code citext,
  event_code citext,
  event_subcode citext,
  abs_call_code citext,
  submission_type_code citext,
  job_recurrence_code citext,
  schedule_type_code citext,
  job_category_code citext,
  security_level_code citext,
  volunteer_level_code citext,
  assignment_permission_code citext,
  update_hours_rule_code citext,
  job_state_code citext,
  PRIMARY KEY (vol_event_job_id)
);
CREATE TABLE vol_event (
  vol_event_id bigint NOT NULL,
  org_id citext,
  org_unit_id citext,
  event_descr citext,
  event_start_date timestamp,
  event_begin_date timestamp GENERATED ALWAYS AS (event_start_date) STORED,
  event_end_date timestamp,
  primary_contact_mast_cust citext,
  primary_contact_sub_cust integer,
  event_location citext,
  event_location_addr citext,
  event_city citext,
  event_purpose citext,
  volunteer_qty bigint,
  event_committee_mast_cust citext,
  event_committee_sub_cust integer,
  event_product_id bigint,
  event_parent_product citext,
  event_product_code citext,
  publish_to_web_flag citext,
  include_in_calendar_flag citext,
  comments citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  event_code citext,
  event_subcode citext,
  abs_call_code citext,
  department_code citext,
  event_status_code citext,
  event_category_code citext,
  event_creation_source_code citext,
  event_country_code citext,
  event_state_code citext,
  PRIMARY KEY (vol_event_id)
);
CREATE TABLE web_cus_segment_employee_roster_vw (
  employer_master_customer_id citext NOT NULL,
  employer_sub_customer_id integer NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  last_name citext,
  first_name citext,
  name citext,
  primary_email_address citext,
  primary_phone citext,
  primary_job_title citext,
  city citext,
  state citext,
  postal_code citext,
  formatted_address citext,
  status citext,
  relationship_code citext,
  country_code citext,
  country_descr citext,
  cus_segment_id bigint NOT NULL,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  segment_link_id1 citext,
  PRIMARY KEY (cus_segment_id, org_id, org_unit_id, employer_master_customer_id, employer_sub_customer_id, master_customer_id, sub_customer_id)
);
CREATE TABLE web_meta_table (
  web_meta_table_id bigint NOT NULL,
  web_page_name citext,
  table_name citext,
  table_alias citext,
  priority_sequence integer,
  sql_query citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (web_meta_table_id)
);
CREATE TABLE web_meta_field (
  web_meta_table_id bigint NOT NULL,
  web_meta_object_name citext NOT NULL,
  column_name citext,
  required_flag citext,
  max_length bigint,
  validation_script citext,
  validation_message citext,
  required_field_message citext,
  list_sql citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  widget_id bigint,
  control_type_code citext,
  datatype_code citext,
  PRIMARY KEY (web_meta_table_id, web_meta_object_name)
);
CREATE TABLE web_product_info (
  product_info_id integer NOT NULL,
  product_id bigint,
  org_id citext,
  org_unit_id citext,
  product_code citext,
  parent_product citext,
  subsystem citext,
  short_name citext,
  long_name citext,
  currency_lock_code citext,
  master_product_flag citext,
  available_to_orders_flag citext,
  available_date timestamp,
  expiration_date timestamp,
  members_only_flag citext,
  add_to_cart_flag citext,
  ecommerce_flag citext,
  ecommerce_begin_date timestamp,
  ecommerce_end_date timestamp,
  small_image_file_name citext,
  large_image_file_name citext,
  special_promo_flag citext,
  special_feature_flag citext,
  special_feature_sort integer,
  graphic_only_flag citext,
  special_promo_sort integer,
  special_promo_begin_date timestamp,
  special_promo_end_date timestamp,
  special_feature_begin_date timestamp,
  special_feature_end_date timestamp,
  require_login_for_purchase_flag citext,
  allow_billme_flag citext,
  product_status_date timestamp,
  web_long_description citext,
  web_short_description citext,
  language_long citext,
  language_short citext,
  renewable_flag citext,
  package_discount_pct numeric(18,4),
  capacity integer,
  registrations integer,
  start_date timestamp,
  end_date timestamp,
  enforce_inventory_flag citext,
  last_registration_date timestamp,
  wait_list_capacity integer,
  wait_list_registrations integer,
  facility_mast_cust citext,
  facility_sub_cust integer,
  mtg_length integer,
  max_tickets integer,
  facilityname citext,
  inventoried_flag citext,
  allow_backorders_flag citext,
  unit_weight numeric(18,4),
  next_inventory_receipt_date timestamp,
  totalavailableinventory integer,
  user_defined_field_1 citext,
  user_defined_field_2 citext,
  user_defined_field_3 citext,
  list numeric(18,4),
  member numeric(18,4),
  yourprice numeric(18,4),
  allow_recurring_gift_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  session_track_code citext,
  alt1_large_image_file_name citext,
  alt1_small_image_file_name citext,
  alt2_large_image_file_name citext,
  alt2_small_image_file_name citext,
  group_sale_end_date timestamp,
  display_group_sale_price_flag citext,
  min_group_list_comparison_price numeric(18,4),
  max_group_list_comparison_price numeric(18,4),
  min_group_member_comparison_price numeric(18,4),
  max_group_member_comparison_price numeric(18,4),
  preorder_available_date timestamp,
  limited_seats_threshold integer,
  limited_qty_threshold integer,
  web_display_out_of_stock_flag citext,
  print_edition_flag citext,
  digital_edition_flag citext,
  frequency citext,
  inv_isbn citext,
  ecd_isbn citext,
  shopping_cart_tag citext,
  product_url citext,
  eligible_for_free_shipping_flag citext,
  show_employees_to_non_managers_flag citext,
  has_sessions_flag citext,
  allow_registration_of_others_flag citext,
  seo_title_content citext,
  seo_description_content citext,
  seo_twitter_username citext,
  seo_keywords_content citext,
  default_image_alt_text citext,
  alt1_image_alt_text citext,
  alt2_image_alt_text citext,
  page_url_mask citext,
  ecd_preorder_available_date timestamp,
  product_type_code citext,
  product_class_code citext,
  product_status_code citext,
  package_selection_type_code citext,
  web_shipping_message_code citext,
  PRIMARY KEY (product_info_id)
);
CREATE TABLE web_pwf_parameter (
  parameter_id bigint NOT NULL,
  parameter_name citext,
  parameter_value citext,
  parameter_descr citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  system_flag citext,
  PRIMARY KEY (parameter_id)
);
CREATE TABLE web_sec_question (
  question_id bigint,
  question citext,
  active_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate citext,
  concurrency_id bigint DEFAULT 0
);
CREATE TABLE web_shopping_cart_item_badge (
  web_shopping_cart_item_badge_id bigint NOT NULL,
  web_shopping_cart_item_id bigint,
  full_name citext,
  first_name citext,
  company_name citext,
  city citext,
  state citext,
  postal_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  last_name citext,
  nick_name citext,
  job_title citext,
  country_code citext,
  rate_code_description citext,
  badge_type_code citext,
  PRIMARY KEY (web_shopping_cart_item_badge_id)
);
CREATE TABLE web_shopping_cart_item_questionnaire (
  app_question_id bigint NOT NULL,
  web_shopping_cart_item_id bigint NOT NULL,
  question_response_seq integer,
  product_id bigint,
  question_text citext,
  answer_text citext,
  answer_subcode citext,
  answer_date timestamp,
  customer_response_date timestamp,
  unique_id bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  rate_structure citext,
  PRIMARY KEY (app_question_id, web_shopping_cart_item_id)
);
CREATE TABLE web_shopping_cart_item_workflow (
  web_shopping_cart_item_workflow_id bigint NOT NULL,
  workflow_id citext NOT NULL,
  workflow_name citext NOT NULL,
  workflow_data citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  web_shopping_cart_item_id bigint NOT NULL,
  PRIMARY KEY (web_shopping_cart_item_workflow_id, workflow_id, workflow_name, web_shopping_cart_item_id)
);
CREATE TABLE web_shopping_cart_item (
  web_shopping_cart_item_id bigint NOT NULL,
  related_web_shopping_cart_item_id bigint,
  org_id citext,
  org_unit_id citext,
  product_id bigint,
  umbrella_option_product_id bigint,
  component_product_id bigint,
  amount numeric(18,4),
  rate_code citext,
  rate_structure citext,
  quantity integer,
  anonymous_user_id citext,
  master_customer_id citext,
  sub_customer_id integer,
  ship_master_customer_id citext,
  ship_sub_customer_id integer,
  order_no citext,
  order_line_no integer,
  market_code citext,
  pay_frequency_code citext,
  delivery_method_code citext,
  opted_out_flag citext,
  always_renew_flag citext,
  has_valid_scheduled_price_flag citext,
  wish_list_flag citext,
  add_to_order_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id citext DEFAULT '0',
  label_name citext,
  ship_label_name citext,
  qualified_rate_structures citext,
  segment_rule_code citext,
  segment_qualifier1 citext,
  segment_qualifier2 citext,
  segment_name citext,
  dcd_file_name citext,
  dcd_file_title citext,
  dcd_file_id bigint,
  preferred_currency_code citext,
  subsystem citext,
  workflow_id citext,
  workflow_name citext,
  start_date timestamp,
  end_date timestamp,
  mbr_sub_benefit_flag citext,
  questionnaire_workflow_id citext,
  award_nominee_nomination_id bigint,
  appeal_code citext,
  pledge_periods integer,
  recurring_gift_flag citext,
  tribute_type_code citext,
  in_tribute_to_descr citext,
  list_donor_as citext,
  matching_gift_company_name citext,
  matching_gift_employee_name citext,
  anonymous_flag citext,
  PRIMARY KEY (web_shopping_cart_item_id)
);
CREATE TABLE web_survey_question (
  web_survey_question_id bigint NOT NULL,
  description citext,
  survey_start_date timestamp,
  survey_end_date timestamp,
  question citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (web_survey_question_id)
);
CREATE TABLE web_survey_response (
  web_survey_question_id bigint NOT NULL,
  response_id integer NOT NULL,
  response_label citext,
  response_data citext,
  response_count bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (web_survey_question_id, response_id)
);
CREATE TABLE web_user_billme (
  user_id citext,
  org_id citext NOT NULL,
  org_unit_id citext NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  allow_billme_flag citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  billme_override_code citext,
  PRIMARY KEY (org_id, org_unit_id, master_customer_id, sub_customer_id)
);
CREATE TABLE web_user_sequence (
  user_id citext NOT NULL,
  user_id_num bigint NOT NULL,
  sequence integer NOT NULL,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (user_id, user_id_num, sequence)
);
CREATE TABLE web_user (
  user_id citext NOT NULL,
  user_id_num bigint NOT NULL,
  password citext,
  master_customer_id citext,
  sub_customer_id integer,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  last_login_date timestamp,
  disable_login_flag citext,
  available_web_flag citext,
  members_only_flag citext,
  directory_start_date timestamp,
  directory_end_date timestamp,
  comments citext,
  password_change_req_flag citext,
  hint_answer citext,
  login_tried integer,
  preferred_language citext,
  hint_question citext,
  PRIMARY KEY (user_id, user_id_num)
);
CREATE TABLE web_widget (
  widget_id bigint NOT NULL,
  widget_parent_id bigint,
  widget_name citext,
  active_flag citext,
  widget_script citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  concurrency_id bigint DEFAULT 0,
  PRIMARY KEY (widget_id)
);

-- Tables the code reads and writes by name that no business object schema declares.
CREATE TABLE psm_user_password (
  user_id citext NOT NULL,
  password bytea,
  encrypted_password citext,
  PRIMARY KEY (user_id)
);
CREATE TABLE app_application (
  application_id integer NOT NULL,
  application_name citext,
  default_flag citext,
  PRIMARY KEY (application_id)
);
ALTER TABLE app_message_text ADD COLUMN application_id integer;
CREATE TABLE next_number (
  table_name varchar(128) NOT NULL,
  column_name varchar(128) NOT NULL,
  last_number bigint NOT NULL,
  PRIMARY KEY (table_name, column_name)
);
CREATE TABLE cus595_sso_records (
  trs_job_id bigint,
  dup_master_customer_id citext,
  dup_sub_customer_id integer,
  ret_master_customer_id citext,
  ret_sub_customer_id integer
);
CREATE TABLE cus595_files (
  duplicate_master_customer_id citext,
  duplicate_sub_customer_id integer,
  retained_master_customer_id citext,
  retained_sub_customer_id integer,
  upload_root citext,
  award_code citext,
  dupcus_last_first_name citext,
  retcus_last_first_name citext
);
CREATE TABLE cus_involvement_info (
  master_customer_id citext,
  sub_customer_id integer,
  record_type_code citext,
  group_primary_flag citext,
  group_detail_primary_flag citext,
  cycle_end_date timestamp,
  fulfill_status_code citext
);
CREATE TABLE inv620_processed (
  trs_job_id bigint,
  order_no citext,
  order_line_no integer,
  address_status_code citext,
  error_record citext
);
CREATE TABLE inv620_deferred_auth (
  trs_job_id bigint,
  order_no citext,
  order_line_no integer,
  receipt_type_code citext,
  currency_code citext,
  xrate numeric(18,4),
  cc_reference citext,
  cc_exp_date timestamp,
  payment_amount numeric(18,4),
  base_amount numeric(18,4),
  auth_code citext,
  auth_reference citext,
  master_customer_id citext,
  sub_customer_id integer,
  cc_name citext,
  comments citext,
  request_id bigint,
  receipt_no bigint,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP
);
CREATE TABLE cus500_label (
  job_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  address_label citext,
  formatted_address citext,
  formatted_detail citext,
  printed_date timestamp
);
CREATE TABLE app_message (
  subsystem citext NOT NULL,
  message_id bigint NOT NULL,
  language citext NOT NULL,
  long_message_text citext,
  message_title citext,
  PRIMARY KEY (subsystem, message_id, language)
);
-- The address details a meeting's ACS run (a job) stages, and the key line each address detail
-- is given (the view cus_address_vw shows its lowest and latest).
CREATE TABLE trs_processedrecord_for_acs (
  trs_job_id bigint,
  master_customer_id citext,
  sub_customer_id integer,
  cus_address_id bigint,
  address_type_code citext,
  key_line_id bigint,
  current_key_line_id bigint
);
CREATE TABLE cus_address_detail_key_line (
  key_line_id bigint NOT NULL,
  master_customer_id citext NOT NULL,
  sub_customer_id integer NOT NULL,
  cus_address_id bigint NOT NULL,
  address_type_code citext,
  addoper citext,
  adddate timestamp DEFAULT LOCALTIMESTAMP,
  modoper citext,
  moddate timestamp,
  PRIMARY KEY (key_line_id)
);

-- The stored procedures the jobs call, as functions. Parameters are named as the callers name
-- them (text as citext, compared without regard to case like the tables' columns); output
-- parameters come back as the columns of the function's row.

-- The access points a user holds in an organization unit through the active groups it belongs
-- to (the authentication web service grants access when there is at least one).
CREATE FUNCTION WebServiceGetUserAccessPoints_sp(USER_ID citext, ORGID citext, ORG_UNIT_ID citext)
RETURNS TABLE (ACCESSPOINT_CODE citext, ACCESSPOINT_DESCR citext) LANGUAGE sql STABLE AS $$
  SELECT DISTINCT a.accesspoint_code, a.accesspoint_descr
  FROM psm_user u
  JOIN psm_group_member gm ON gm.user_id = u.user_id AND gm.org_id = $2 AND gm.org_unit_id = $3
  JOIN psm_group g ON g.group_id = gm.group_id AND g.org_id = gm.org_id AND g.org_unit_id = gm.org_unit_id AND g.active_flag = 'Y'
  JOIN psm_accesspoint_permission p ON p.group_id = g.group_id AND p.org_id = g.org_id AND p.org_unit_id = g.org_unit_id
  JOIN psm_accesspoint a ON a.accesspoint_code = p.accesspoint_code AND a.active_flag = 'Y'
  WHERE u.user_id = $1 AND u.active_flag = 'Y'
$$;

-- Y when the user holds an administrative access point in the organization unit, else N.
CREATE FUNCTION usp_HasPermissionToAnyAdminAccessPoints(ip_user_id citext, ip_org_id citext, ip_org_unit_id citext, OUT op_has_permission citext)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN EXISTS (
    SELECT 1 FROM psm_group_member gm
    JOIN psm_group g ON g.group_id = gm.group_id AND g.org_id = gm.org_id AND g.org_unit_id = gm.org_unit_id AND g.active_flag = 'Y'
    JOIN psm_accesspoint_permission p ON p.group_id = g.group_id AND p.org_id = g.org_id AND p.org_unit_id = g.org_unit_id
    JOIN psm_accesspoint a ON a.accesspoint_code = p.accesspoint_code AND a.active_flag = 'Y' AND a.administrative_flag = 'Y'
    WHERE gm.user_id = $1 AND gm.org_id = $2 AND gm.org_unit_id = $3) THEN 'Y' ELSE 'N' END
$$;

-- Y when the user holds a permission on an administrative application (screen) in the
-- organization unit, else N.
CREATE FUNCTION usp_HasPermissionToAnyAdminScreen(ip_user_id citext, ip_org_id citext, ip_org_unit_id citext, OUT op_has_permission citext)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN EXISTS (
    SELECT 1 FROM psm_group_member gm
    JOIN psm_group g ON g.group_id = gm.group_id AND g.org_id = gm.org_id AND g.org_unit_id = gm.org_unit_id AND g.active_flag = 'Y'
    JOIN psm_application_permission p ON p.group_id = g.group_id AND p.org_id = g.org_id AND p.org_unit_id = g.org_unit_id
    JOIN psm_application a ON a.application = p.application AND a.active_flag = 'Y' AND a.administrative_flag = 'Y'
    WHERE gm.user_id = $1 AND gm.org_id = $2 AND gm.org_unit_id = $3) THEN 'Y' ELSE 'N' END
$$;

-- The next number of a table's column, from the counter table (names upper-cased).
CREATE FUNCTION GetNextID(pstrTable citext, pstrColumn citext, pstrUser citext, OUT NewId bigint)
LANGUAGE sql AS $$
  INSERT INTO next_number (table_name, column_name, last_number) VALUES (upper($1), upper($2), 1)
  ON CONFLICT (table_name, column_name) DO UPDATE SET last_number = next_number.last_number + 1
  RETURNING last_number
$$;

-- The next batch sequence of an organization unit on a batch date, counted per date.
CREATE FUNCTION GetBatchNextID(pstrOrgId citext, pstrOrgUnitId citext, pdtBatchDate timestamp, pstrUser citext, OUT NewId bigint)
LANGUAGE sql AS $$
  INSERT INTO next_number (table_name, column_name, last_number)
  VALUES ('FAR_BATCH', upper($1) || '/' || upper($2) || '/' || to_char($3, 'YYYYMMDD'), 1)
  ON CONFLICT (table_name, column_name) DO UPDATE SET last_number = next_number.last_number + 1
  RETURNING last_number
$$;

-- A bill-to customer's open balance in an organization unit (the sum of its AR transactions)
-- and the part of it on active order lines.
CREATE FUNCTION usp_CustomerOrderBalance(ip_MasterCustomerId citext, ip_SubCustomerId integer, ip_OrgId citext, ip_OrgUnitId citext,
  OUT op_OrderBalance numeric, OUT op_ActiveOrderBalance numeric)
LANGUAGE sql STABLE AS $$
  SELECT COALESCE(SUM(t.actual_amount), 0),
         COALESCE(SUM(CASE WHEN d.line_status_code = 'A' THEN t.actual_amount END), 0)
  FROM far_txn t
  LEFT JOIN order_detail d ON d.order_no = t.order_no AND d.order_line_no = t.order_line_no
  WHERE t.bill_master_customer_id = $1 AND t.bill_sub_customer_id = $2 AND t.org_id = $3 AND t.org_unit_id = $4
$$;

-- The stored lines of an order with what shipping is calculated from: the product's unit weight
-- and whether its rate or its package component waives shipping.
CREATE FUNCTION usp_GetInfoForShippingCalculation(PARAM_ORDER_NO citext)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, PRODUCT_ID bigint, UNIT_WEIGHT numeric,
  RATE_WAIVE_SHIPPING_FLAG citext, PRODUCT_COMPONENT_WAIVE_SHIPPING_FLAG citext) LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, d.product_id, i.unit_weight, r.waive_shipping_flag, c.waive_shipping_flag
  FROM order_detail d
  LEFT JOIN inv_product i ON i.product_id = d.product_id
  LEFT JOIN product_rate_code r ON r.product_id = d.product_id AND r.rate_structure = d.rate_structure AND r.rate_code = d.rate_code
  LEFT JOIN product_component c ON c.product_id = d.package_product_id AND c.component_product_id = d.product_id
  WHERE d.order_no = $1
$$;

-- The rate structures a bill-to and ship-to customer qualify for on a date, best first: those a
-- rate structure default names the customer for (qualified as BILL or SHIP), and the
-- organization unit's default structures (as SHIP).
CREATE FUNCTION udf_GetQualifiedRateStructures(ip_org_id citext, ip_org_unit_id citext, ip_bill_master_customer_id citext, ip_bill_sub_customer_id integer,
  ip_ship_master_customer_id citext, ip_ship_sub_customer_id integer, ip_effective_date timestamp, ip_member_parent_product citext, ip_member_product_code citext)
RETURNS TABLE (RATE_STRUCTURE citext, SORT_ORDER integer, QUALIFICATION_MODE citext) LANGUAGE sql STABLE AS $$
  SELECT s.rate_structure, s.sort_order, CASE WHEN d.master_customer_id = $3 AND d.sub_customer_id = $4 THEN 'BILL' ELSE 'SHIP' END::citext
  FROM rate_structure s JOIN rate_structure_default d ON d.org_id = s.org_id AND d.org_unit_id = s.org_unit_id AND d.rate_structure = s.rate_structure
  WHERE s.org_id = $1 AND s.org_unit_id = $2 AND d.active_flag = 'Y'
    AND ((d.master_customer_id = $3 AND d.sub_customer_id = $4) OR (d.master_customer_id = $5 AND d.sub_customer_id = $6))
  UNION
  SELECT s.rate_structure, s.sort_order, 'SHIP' FROM rate_structure s
  WHERE s.org_id = $1 AND s.org_unit_id = $2 AND s.default_structure_flag = 'Y'
$$;
-- The sales transactions of an order (or of one line): each invoiced line without a sales
-- transaction (type 4) for its invoice gets one for its total, and one whose total changed since
-- (a split, a new quantity or price) one for the change, on the batch and batch date given
-- (today without a batch).
CREATE FUNCTION usp_CallSalesTransaction(ip_order_no citext, ip_order_line_no integer, ip_batch citext, ip_batch_date timestamp, ip_deposit citext,
  ip_application citext, ip_user citext, ip_difference numeric, ip_original_invoice_no citext, ip_is_on_transfer citext, ip_return_to_inventory citext)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO far_txn (far_txn_no, order_no, order_line_no, product_id, subsystem, batch, application, org_id, org_unit_id, invoice_no, invoice_date,
    bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, txn_date, actual_currency_code, actual_amount,
    base_amount, xrate, xrate_date, posted_flag, addoper, txn_type_code)
  SELECT GetNextID('FAR_TXN', 'FAR_TXN_NO', $7), d.order_no, d.order_line_no, d.product_id, d.subsystem, $3, $6, d.org_id, d.org_unit_id,
    d.invoice_no, d.invoice_date, m.bill_master_customer_id, m.bill_sub_customer_id, COALESCE(d.ship_master_customer_id, m.ship_master_customer_id),
    COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id), COALESCE($4, CURRENT_DATE), d.currency_code, d.actual_total_amount - s.actual_amount,
    d.base_total_amount - s.base_amount, d.xrate, d.xrate_date, 'N', $7, '4'
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  CROSS JOIN LATERAL (SELECT COUNT(*) AS n, COALESCE(SUM(t.actual_amount), 0) AS actual_amount, COALESCE(SUM(t.base_amount), 0) AS base_amount FROM far_txn t
    WHERE t.order_no = d.order_no AND t.order_line_no = d.order_line_no AND t.invoice_no = d.invoice_no AND t.txn_type_code = '4') s
  WHERE d.order_no = $1 AND ($2 IS NULL OR d.order_line_no = $2) AND COALESCE(d.invoice_no, '') <> ''
    AND (s.n = 0 OR d.actual_total_amount <> s.actual_amount OR d.base_total_amount <> s.base_amount)
$$;

-- The procedures a notification can name, by kind: the functions named usp_NTS_NOTIFY_ (finding
-- the recipients), usp_NTS_POST_ (run after sending) and usp_NTS_CLEANUP_ (clearing history).
CREATE FUNCTION usp_NTS_NOTIFICATION_GET_NOTIFICATION_PROCS() RETURNS TABLE (NAME citext) LANGUAGE sql STABLE AS $$
  SELECT proname::citext FROM pg_proc WHERE proname ILIKE 'usp\_nts\_notify\_%' ORDER BY 1
$$;
CREATE FUNCTION usp_NTS_NOTIFICATION_GET_POST_PROCESS_PROCS() RETURNS TABLE (NAME citext) LANGUAGE sql STABLE AS $$
  SELECT proname::citext FROM pg_proc WHERE proname ILIKE 'usp\_nts\_post\_%' ORDER BY 1
$$;
CREATE FUNCTION usp_NTS_NOTIFICATION_GET_CLEANUP_PROCS() RETURNS TABLE (NAME citext) LANGUAGE sql STABLE AS $$
  SELECT proname::citext FROM pg_proc WHERE proname ILIKE 'usp\_nts\_cleanup\_%' ORDER BY 1
$$;

-- The SQL Server data types the user tables of application setup (MetadataTable) are created with.
CREATE DOMAIN datetime AS timestamp;
CREATE DOMAIN USER_ID AS citext;
CREATE DOMAIN CONCURRENCY_ID AS bigint;
-- Stands in for SQL Server's systypes (DatabaseDataTypes lists it): the base types and the domains,
-- a domain's xtype being the type it is based on; precision and scale are not kept per type here.
CREATE VIEW systypes AS
  SELECT typname::citext AS name, oid::bigint AS xusertype, (CASE typtype WHEN 'd' THEN typbasetype ELSE oid END)::bigint AS xtype,
    NULL::integer AS prec, NULL::integer AS scale
  FROM pg_type WHERE typtype IN ('b', 'd') AND typcategory <> 'A' AND typnamespace IN ('pg_catalog'::regnamespace, 'public'::regnamespace);

-- Stand in for SQL Server's sys.procedures and sys.parameters as far as the membership directory
-- setup reads them: the functions by name (their oid the object id) and their parameters, named
-- as SQL Server names them (@ and upper case), the output ones (result columns too) IS_OUTPUT 1.
CREATE SCHEMA sys;
CREATE VIEW sys.procedures AS
  SELECT p.oid::bigint AS object_id, p.proname::citext AS name FROM pg_proc p WHERE p.pronamespace = 'public'::regnamespace;
CREATE VIEW sys.parameters AS
  SELECT p.oid::bigint AS object_id, ('@' || upper(a.name))::citext AS name, (CASE WHEN a.mode IN ('o', 't') THEN 1 ELSE 0 END) AS is_output
  FROM pg_proc p, unnest(p.proargnames, COALESCE(p.proargmodes, array_fill('i'::"char", ARRAY[cardinality(p.proargnames)]))) AS a(name, mode)
  WHERE p.pronamespace = 'public'::regnamespace;

-- Accounting and order finance.

-- The open items of orders: each order line with its bill-to and ship-to, its balance (its total
-- with the payments, credits and write-offs on it, transaction types 1, 2, 3 and 5) once
-- invoiced, and before that the payments received in advance as its deferred amount.
CREATE VIEW order_balance_vw AS
  SELECT d.order_no, d.order_line_no, d.product_id, d.org_id, d.org_unit_id, d.parent_product, d.product_code, d.subsystem,
    d.invoice_no, d.invoice_date, d.due_date, (CURRENT_DATE - d.invoice_date::date)::integer AS no_of_days, d.pay_priority::numeric(18,4) AS pay_priority,
    d.order_qty::bigint AS order_qty, d.description, m.bill_master_customer_id, m.bill_sub_customer_id, bc.search_name AS bill_search_name,
    bc.label_name AS bill_label_name, COALESCE(d.ship_master_customer_id, m.ship_master_customer_id) AS ship_master_customer_id,
    COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id) AS ship_sub_customer_id, sc.search_name AS ship_search_name, sc.label_name AS ship_label_name,
    d.pricing_currency_code, d.xrate, d.xrate_date, d.allow_payment_flag, a.address_1, a.address_2, bc.first_name, bc.last_name, a.city, a.state,
    a.postal_code, bc.primary_phone, bc.primary_fax, bc.primary_email_address,
    CASE WHEN b.invoiced THEN d.base_total_amount + b.base_paid ELSE 0 END::numeric(18,4) AS base_balance_amount,
    CASE WHEN b.invoiced THEN 0 ELSE b.base_paid END::numeric(18,4) AS base_deferred_amount, d.order_date,
    CASE WHEN b.invoiced THEN d.actual_total_amount + b.actual_paid ELSE 0 END::numeric(18,4) AS actual_balance_amount,
    CASE WHEN b.invoiced THEN 0 ELSE b.actual_paid END::numeric(18,4) AS actual_deferred_amount,
    d.invoice_posted_flag, d.base_total_amount, b.actual_writeoff::numeric(18,4) AS actual_writeoff_amount, p.credit_card_billing_descr,
    p.credit_card_phone_billing_descr, p.credit_card_url_billing_descr, p.credit_card_city_billing_descr,
    (COALESCE(d.actual_tax_amount, 0) / NULLIF(d.actual_total_amount, 0))::numeric(18,4) AS tax_ratio, p.renewable_flag, d.line_status_code,
    d.fulfill_status_code, d.currency_code, d.auto_pay_method_code, d.line_type_code
  FROM order_detail d
  JOIN order_master m ON m.order_no = d.order_no
  CROSS JOIN LATERAL (
    SELECT COALESCE(d.invoice_no, '') <> '' AS invoiced,
      COALESCE(SUM(t.base_amount) FILTER (WHERE t.txn_type_code IN ('1', '2', '3', '5')), 0) AS base_paid,
      COALESCE(SUM(t.actual_amount) FILTER (WHERE t.txn_type_code IN ('1', '2', '3', '5')), 0) AS actual_paid,
      COALESCE(SUM(t.actual_amount) FILTER (WHERE t.txn_type_code = '5'), 0) AS actual_writeoff
    FROM far_txn t WHERE t.order_no = d.order_no AND t.order_line_no = d.order_line_no) b
  LEFT JOIN customer bc ON bc.master_customer_id = m.bill_master_customer_id AND bc.sub_customer_id = m.bill_sub_customer_id
  LEFT JOIN customer sc ON sc.master_customer_id = COALESCE(d.ship_master_customer_id, m.ship_master_customer_id)
    AND sc.sub_customer_id = COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id)
  LEFT JOIN cus_address a ON a.cus_address_id = m.bill_address_id
  LEFT JOIN product p ON p.product_id = d.product_id;

-- The open items the web shows, with the order's currency, from the same lines.
CREATE VIEW web_order_balance_vw AS
  SELECT v.order_no, v.order_line_no::numeric(18,4) AS order_line_no, v.product_id, v.org_id, v.org_unit_id, v.parent_product, v.product_code,
    v.subsystem, v.invoice_no, v.invoice_date, v.due_date, v.no_of_days, v.pay_priority, v.order_qty, v.description, v.bill_master_customer_id,
    v.bill_sub_customer_id, v.ship_master_customer_id, v.ship_sub_customer_id, v.pricing_currency_code, v.xrate, v.xrate_date, v.allow_payment_flag,
    v.base_balance_amount::citext AS base_balance_amount, v.base_deferred_amount::citext AS base_deferred_amount,
    v.actual_balance_amount::citext AS actual_balance_amount, m.currency_code AS order_currency, v.line_status_code, v.fulfill_status_code,
    v.currency_code, v.auto_pay_method_code
  FROM order_balance_vw v JOIN order_master m ON m.order_no = v.order_no;

-- A receipt entered in a batch counts in its batch line (the line of its receipt type and
-- currency): one more receipt, its amounts and deferred amounts added. A reversal takes them off
-- again (ARReceipt writes the line's new totals itself).
CREATE FUNCTION far_receipt_count_in_batch() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
  UPDATE far_batch_detail SET calculated_count = COALESCE(calculated_count, 0) + 1,
    base_calculated_amount = COALESCE(base_calculated_amount, 0) + COALESCE(NEW.base_amount, 0),
    actual_calculated_amount = COALESCE(actual_calculated_amount, 0) + COALESCE(NEW.actual_amount, 0),
    base_deferred_amount = COALESCE(base_deferred_amount, 0) + COALESCE(NEW.base_deferred_amount, 0),
    actual_deferred_amount = COALESCE(actual_deferred_amount, 0) + COALESCE(NEW.actual_deferred_amount, 0)
  WHERE org_id = NEW.org_id AND org_unit_id = NEW.org_unit_id AND batch = NEW.batch
    AND receipt_type_code = NEW.receipt_type_code AND currency_code = NEW.currency_code;
  RETURN NEW;
END $$;
CREATE TRIGGER far_receipt_count_in_batch AFTER INSERT ON far_receipt FOR EACH ROW EXECUTE FUNCTION far_receipt_count_in_batch();

-- The card number a request answer was first made with, which a Vantiv card receipt compares
-- (ARReceipt: CC_ACCT_NO <> ORIGINAL_CC_ACCT_NO) to find a number the gateway replaced; the
-- collection's cached table takes its columns from this table (its view has the column too).
ALTER TABLE ccp_req_ans ADD COLUMN original_cc_acct_no citext;

-- Posts a receipt (its reason POST_NEW_RECEIPT or REVERSE_RECEIPT): its transactions and the
-- receipt are marked posted.
CREATE FUNCTION usp_DistributeReceipt(ip_receipt_no bigint, ip_reason citext, ip_user citext, ip_debug integer) RETURNS void LANGUAGE sql AS $$
  UPDATE far_txn SET posted_flag = 'Y', modoper = $3, moddate = LOCALTIMESTAMP WHERE receipt_no = $1 AND COALESCE(posted_flag, 'N') <> 'Y';
  UPDATE far_receipt SET posted_flag = 'Y', modoper = $3, moddate = LOCALTIMESTAMP WHERE receipt_no = $1;
$$;

-- Posts a batch: each of its approved receipts not yet posted is distributed, and the batch's
-- other transactions (sales, adjustments) are marked posted. The batch row's status is the
-- caller's own update.
CREATE FUNCTION usp_PostAccountingBatch(ip_batch citext, ip_user citext, ip_org_id citext, ip_org_unit_id citext, ip_debug integer)
RETURNS void LANGUAGE sql AS $$
  SELECT usp_DistributeReceipt(r.receipt_no, 'POST_NEW_RECEIPT', $2, $5) FROM far_receipt r
  WHERE r.batch = $1 AND r.org_id = $3 AND r.org_unit_id = $4 AND r.receipt_status_code = 'A' AND COALESCE(r.posted_flag, 'N') <> 'Y';
  UPDATE far_txn SET posted_flag = 'Y', modoper = $2, moddate = LOCALTIMESTAMP
  WHERE batch = $1 AND org_id = $3 AND org_unit_id = $4 AND COALESCE(posted_flag, 'N') <> 'Y';
$$;

-- A payment moved between order lines as a pair of transactions of one receipt (type 1): the
-- amount given back on the line it leaves and taken on the line it goes to; returns the two
-- transaction numbers.
CREATE FUNCTION move_receipt_amount(ip_receipt_no bigint, ip_from_order_no citext, ip_from_order_line_no integer, ip_to_order_no citext,
  ip_to_order_line_no integer, ip_amount numeric, ip_batch citext, ip_application citext, ip_user citext)
RETURNS TABLE (FAR_TXN_NO bigint) LANGUAGE sql AS $$
  INSERT INTO far_txn (far_txn_no, order_no, order_line_no, product_id, subsystem, batch, application, org_id, org_unit_id, invoice_no, invoice_date,
    bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, receipt_no, txn_date, actual_currency_code,
    actual_amount, base_amount, xrate, xrate_date, posted_flag, addoper, txn_type_code)
  SELECT GetNextID('FAR_TXN', 'FAR_TXN_NO', $9), l.order_no, l.order_line_no, d.product_id, d.subsystem, NULLIF($7, ''), $8, r.org_id, r.org_unit_id,
    d.invoice_no, d.invoice_date, COALESCE(m.bill_master_customer_id, r.bill_master_customer_id), COALESCE(m.bill_sub_customer_id, r.bill_sub_customer_id),
    COALESCE(d.ship_master_customer_id, m.ship_master_customer_id), COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id), r.receipt_no,
    CURRENT_DATE, r.currency_code, l.amount, round(l.amount / COALESCE(NULLIF(r.xrate, 0), 1), 2), r.xrate, r.xrate_date, 'N', $9, '1'
  FROM far_receipt r
  CROSS JOIN (VALUES ($2, $3, $6), ($4, $5, -$6)) AS l (order_no, order_line_no, amount)
  LEFT JOIN order_detail d ON d.order_no = l.order_no AND d.order_line_no = l.order_line_no
  LEFT JOIN order_master m ON m.order_no = l.order_no
  WHERE r.receipt_no = $1
  RETURNING far_txn_no
$$;

-- Transfers part of a receipt (its order payment, ORDER, or its deferred card share, DEFERRED)
-- from one order line to another, the payor changed when one is given.
CREATE FUNCTION usp_TransferReceipt(ip_receipt_no bigint, ip_transfer_mode citext, ip_from_order_no citext, ip_from_order_line_no integer,
  ip_from_currency citext, ip_to_order_no citext, ip_to_order_line_no integer, ip_to_currency citext, ip_amount numeric,
  ip_payor_master_customer_id citext, ip_payor_sub_customer_id integer, ip_user citext, ip_application citext, ip_batch citext, ip_debug integer,
  ip_use_adjustment_batch citext DEFAULT 'Y')
RETURNS void LANGUAGE sql AS $$
  SELECT move_receipt_amount($1, $3, $4, $6, $7, $9, $14, $13, $12);
  UPDATE far_receipt SET master_customer_id = $10, sub_customer_id = $11, modoper = $12, moddate = LOCALTIMESTAMP
  WHERE receipt_no = $1 AND $10 IS NOT NULL;
$$;

-- The orders a receipt paid (ORDER_NUMBERS), the lines of one of them it paid (FROM_ORDER_LINES)
-- and the lines of an order it may be transferred to (TO_ORDER_LINES).
CREATE FUNCTION usp_GetXferReceiptOrderInfo(ip_receipt_no bigint, ip_OrderNumber citext, ip_CalledFor citext)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer) LANGUAGE sql STABLE AS $$
  SELECT DISTINCT t.order_no, NULL::integer FROM far_txn t WHERE $3 = 'ORDER_NUMBERS' AND t.receipt_no = $1
  UNION ALL
  SELECT DISTINCT t.order_no, t.order_line_no FROM far_txn t WHERE $3 = 'FROM_ORDER_LINES' AND t.receipt_no = $1 AND t.order_no = $2
  UNION ALL
  SELECT d.order_no, d.order_line_no FROM order_detail d WHERE $3 = 'TO_ORDER_LINES' AND d.order_no = $2
  ORDER BY 1, 2
$$;

-- The card receipt's lines renew on its card: the lines listed first (ORDERLINEINFO ORDER_NO,
-- ORDER_LINE_NUMBER) are flagged to renew to the card, and those and the orders of the second
-- list (line 0: every line) keep the receipt's card profile.
CREATE FUNCTION usp_UpdateAutoRenewCCInfo(ip_receipt_no bigint, ip_renew_lines citext DEFAULT NULL, ip_card_lines citext DEFAULT NULL)
RETURNS void LANGUAGE plpgsql AS $$
DECLARE
  v_profile bigint;
  v_type citext;
BEGIN
  SELECT a.cus_credit_card_profile_id INTO v_profile FROM ccp_req_ans a
  WHERE a.receipt_no = ip_receipt_no AND a.cus_credit_card_profile_id IS NOT NULL ORDER BY a.ccp_req_ans_id DESC LIMIT 1;
  SELECT r.receipt_type_code INTO v_type FROM far_receipt r WHERE r.receipt_no = ip_receipt_no;
  CREATE TEMP TABLE IF NOT EXISTS auto_renew_line (order_no citext, order_line_no integer, renew boolean) ON COMMIT DROP;
  DELETE FROM auto_renew_line;
  INSERT INTO auto_renew_line
  SELECT (xpath('/ORDERLINEINFO/@ORDER_NO', x))[1]::text, (xpath('/ORDERLINEINFO/@ORDER_LINE_NUMBER', x))[1]::text::integer, l.renew
  FROM (VALUES (ip_renew_lines, true), (ip_card_lines, false)) AS l (info, renew),
    unnest(xpath('/R/ORDERLINEINFO', ('<R>' || l.info || '</R>')::xml)) AS x
  WHERE COALESCE(l.info, '') <> '';
  UPDATE order_detail d SET renew_to_cc_flag = 'Y', modoper = 'usp_UpdateAutoRenewCCInfo', moddate = LOCALTIMESTAMP
  FROM auto_renew_line a WHERE a.renew AND d.order_no = a.order_no AND d.order_line_no = a.order_line_no;
  DELETE FROM order_detail_cc_info c USING order_detail d, auto_renew_line a
  WHERE c.order_no = d.order_no AND c.order_line_no = d.order_line_no AND d.order_no = a.order_no AND a.order_line_no IN (0, d.order_line_no);
  INSERT INTO order_detail_cc_info (order_no, order_line_no, cus_credit_card_profile_id, receipt_type_code, addoper)
  SELECT DISTINCT d.order_no, d.order_line_no, v_profile, v_type, 'usp_UpdateAutoRenewCCInfo'
  FROM order_detail d JOIN auto_renew_line a ON d.order_no = a.order_no AND a.order_line_no IN (0, d.order_line_no);
END $$;

-- The GL distribution of a receipt's transaction (one reversing a receipt, REVERSE_RECEIPT):
-- its amount on the receipt type's cash account and, against it, on the order line's AR account.
CREATE FUNCTION usp_CreateReceiptTransactionDetail(ip_far_txn_no bigint, ip_debug integer, ip_reason citext)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO far_txn_detail (far_txn_no, org_id, account, txn_function_code, order_no, order_line_no, company_number, base_amount, addoper)
  SELECT t.far_txn_no, t.org_id, a.account, a.txn_function_code, t.order_no, t.order_line_no, c.company_number, a.sign * t.base_amount, t.addoper
  FROM far_txn t
  JOIN far_receipt r ON r.receipt_no = t.receipt_no
  LEFT JOIN fgl_cash_account c ON c.org_id = r.org_id AND c.org_unit_id = r.org_unit_id AND c.receipt_type_code = r.receipt_type_code AND c.currency_code = r.currency_code
  LEFT JOIN order_detail d ON d.order_no = t.order_no AND d.order_line_no = t.order_line_no
  CROSS JOIN LATERAL (VALUES (c.debit_account, 'CASH'::citext, -1), (d.ar_account, 'AR'::citext, 1)) AS a (account, txn_function_code, sign)
  WHERE t.far_txn_no = $1 AND a.account IS NOT NULL
$$;

-- The card request a refund of a receipt goes back to: its last approved sale or authorization,
-- with the gateway's reference and token.
CREATE FUNCTION usp_GetOriginalCreditCardReferenceForRefund(ip_receipt_no bigint, OUT op_request_type_code citext, OUT op_request_reference citext,
  OUT op_request_token citext)
LANGUAGE sql STABLE AS $$
  SELECT a.req_type_code, a.auth_reference, a.request_token FROM ccp_req_ans a
  WHERE a.receipt_no = $1 AND a.approved_flag = 'Y' AND a.req_type_code IN ('SALE', 'PRE-SALE', 'AUTH', 'PRE-AUTH')
  ORDER BY a.ccp_req_ans_id DESC LIMIT 1
$$;

-- The memo transaction of an order line's changed price or adjustment: a sales transaction (type
-- 4) of the change (the line's total less its sales transactions so far) with the comments, on
-- the batch and batch date given (today without them) and the invoice given or the line's own.
CREATE FUNCTION usp_AddMemoTransaction(ip_order_no citext, ip_order_line_no integer, ip_comments citext, ip_batch citext, ip_batch_date timestamp,
  ip_application citext, ip_user citext, ip_difference numeric, ip_invoice_no citext DEFAULT NULL, ip_invoice_date timestamp DEFAULT NULL)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO far_txn (far_txn_no, order_no, order_line_no, product_id, subsystem, batch, application, org_id, org_unit_id, invoice_no, invoice_date,
    bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, txn_date, actual_currency_code, actual_amount,
    base_amount, xrate, xrate_date, comments, posted_flag, addoper, txn_type_code)
  SELECT GetNextID('FAR_TXN', 'FAR_TXN_NO', $7), d.order_no, d.order_line_no, d.product_id, d.subsystem, $4, $6, d.org_id, d.org_unit_id,
    COALESCE($9, d.invoice_no), COALESCE($10, d.invoice_date), m.bill_master_customer_id, m.bill_sub_customer_id,
    COALESCE(d.ship_master_customer_id, m.ship_master_customer_id), COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id), COALESCE($5, CURRENT_DATE),
    d.currency_code, d.actual_total_amount - s.actual_amount, d.base_total_amount - s.base_amount, d.xrate, d.xrate_date, $3, 'N', $7, '4'
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  CROSS JOIN LATERAL (SELECT COALESCE(SUM(t.actual_amount), 0) AS actual_amount, COALESCE(SUM(t.base_amount), 0) AS base_amount FROM far_txn t
    WHERE t.order_no = d.order_no AND t.order_line_no = d.order_line_no AND t.txn_type_code = '4') s
  WHERE d.order_no = $1 AND d.order_line_no = $2
$$;

-- Pays a donor's existing pledge (the line an on-site async order's line names) from the async
-- order's donation receipt; Success tells whether the pledge line and receipt were found.
CREATE FUNCTION usp_ApplyPledgePaymentsFromDonationReceipts(ip_trs_job_id citext, ip_order_master_async_id citext, ip_onsite_order_line_no citext,
  ip_cc_transaction_id citext, ip_bill_master_customer_id citext, ip_bill_sub_customer_id integer, ip_amount numeric, ip_org_id citext,
  ip_org_unit_id citext, ip_user citext, ip_batch citext, ip_batch_date citext, ip_receipt_type_code citext, ip_currency_code citext,
  ip_application citext, ip_debug integer)
RETURNS TABLE (Success boolean) LANGUAGE plpgsql AS $$
DECLARE
  v_receipt bigint;
  v_order citext;
  v_line integer;
BEGIN
  SELECT m.receipt_no, d.order_no, d.order_line_no INTO v_receipt, v_order, v_line
  FROM order_master_async m JOIN order_detail_async d ON d.order_master_async_id = m.order_master_async_id
  WHERE m.order_master_async_id = ip_order_master_async_id::bigint AND d.onsite_order_line_no = ip_onsite_order_line_no::integer;
  IF v_receipt IS NULL OR v_order IS NULL THEN
    RETURN QUERY SELECT false;
    RETURN;
  END IF;
  INSERT INTO far_txn (far_txn_no, order_no, order_line_no, product_id, subsystem, batch, application, org_id, org_unit_id, invoice_no, invoice_date,
    bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, receipt_no, txn_date, actual_currency_code,
    actual_amount, base_amount, xrate, xrate_date, posted_flag, addoper, txn_type_code)
  SELECT GetNextID('FAR_TXN', 'FAR_TXN_NO', ip_user), d.order_no, d.order_line_no, d.product_id, d.subsystem, ip_batch, ip_application, ip_org_id,
    ip_org_unit_id, d.invoice_no, d.invoice_date, ip_bill_master_customer_id, ip_bill_sub_customer_id,
    COALESCE(d.ship_master_customer_id, m.ship_master_customer_id), COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id), v_receipt,
    COALESCE(NULLIF(ip_batch_date, '')::timestamp, CURRENT_DATE), ip_currency_code, -ip_amount, -ip_amount, d.xrate, d.xrate_date, 'N', ip_user, '1'
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  WHERE d.order_no = v_order AND d.order_line_no = v_line;
  RETURN QUERY SELECT true;
END $$;

-- Moves an order line's recognized revenue back to deferred: the line is marked not recognized
-- again, with who did it and when (on the adjustment batch's date when one is open).
CREATE FUNCTION usp_CreateReversalForRecognition(ip_order_no citext, ip_order_line_no integer, ip_user citext, ip_org_id citext, ip_batch citext,
  ip_batch_date timestamp)
RETURNS void LANGUAGE sql AS $$
  UPDATE order_detail SET recognition_status_code = 'D', modoper = $3, moddate = COALESCE($6, LOCALTIMESTAMP)
  WHERE order_no = $1 AND order_line_no = $2 AND org_id = $4
$$;

-- Rebuilds an order line's scheduled payments still due after the cancel date: each one's amount
-- is its percentage of the line's total.
CREATE FUNCTION usp_CreateUpdateScheduledPayments(ip_order_no citext, ip_order_line_no citext, ip_schedule citext, ip_cancel_date citext,
  ip_application citext, ip_user citext, ip_debug integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE order_payment_schedule s SET due_amount = round(d.base_total_amount * s.percentage_due / 100, 2),
    actual_due_amount = round(d.actual_total_amount * s.percentage_due / 100, 2), modoper = $6, moddate = LOCALTIMESTAMP
  FROM order_detail d
  WHERE d.order_no = s.order_no AND d.order_line_no = s.order_line_no AND s.order_no = $1 AND s.order_line_no = $2::integer
    AND s.due_date > $4::timestamp AND COALESCE(s.payment_status_code, '') NOT IN ('PAID', 'P')
$$;

-- When a cancelled line's shipping goes to the lines left (their ship amounts grew from the
-- previous ones listed, ORDERLINESHIPAMOUNT ORDER_LINE_NUMBER, PREV_SHIP_AMOUNT), the payment of
-- the cancelled line's shipping moves with it, line by line up to each one's increase.
CREATE FUNCTION usp_ProcessShipAmountXfrToNonCancelledLines(ip_prev_ship_amounts citext, ip_order_no citext, ip_cancelled_line_no integer,
  ip_ship_amount numeric, ip_currency_code citext, ip_bill_master_customer_id citext, ip_bill_sub_customer_id integer, ip_user citext,
  ip_application citext, ip_batch citext)
RETURNS void LANGUAGE plpgsql AS $$
DECLARE
  v_left numeric := ip_ship_amount;
  v_receipt bigint;
  v_line record;
BEGIN
  SELECT t.receipt_no INTO v_receipt FROM far_txn t
  WHERE t.order_no = ip_order_no AND t.order_line_no = ip_cancelled_line_no AND t.receipt_no IS NOT NULL ORDER BY t.far_txn_no DESC LIMIT 1;
  IF v_receipt IS NULL THEN RETURN; END IF;
  FOR v_line IN
    SELECT d.order_line_no, d.actual_ship_amount - (xpath('/ORDERLINESHIPAMOUNT/@PREV_SHIP_AMOUNT', x))[1]::text::numeric AS increase
    FROM unnest(xpath('/R/ORDERLINESHIPAMOUNT', ('<R>' || ip_prev_ship_amounts || '</R>')::xml)) AS x
    JOIN order_detail d ON d.order_no = ip_order_no AND d.order_line_no = (xpath('/ORDERLINESHIPAMOUNT/@ORDER_LINE_NUMBER', x))[1]::text::integer
    WHERE d.order_line_no <> ip_cancelled_line_no ORDER BY d.order_line_no
  LOOP
    EXIT WHEN v_left <= 0;
    CONTINUE WHEN v_line.increase <= 0;
    PERFORM move_receipt_amount(v_receipt, ip_order_no, ip_cancelled_line_no, ip_order_no, v_line.order_line_no, LEAST(v_line.increase, v_left),
      ip_batch, ip_application, ip_user);
    v_left := v_left - LEAST(v_line.increase, v_left);
  END LOOP;
END $$;

-- A line split from another takes the payment the line it came from no longer needs (what was
-- paid there beyond its new total), up to its own total.
CREATE FUNCTION usp_TransferAmountToSplitLine(ip_application citext, ip_order_date citext, ip_order_no citext, ip_from_order_line_no citext,
  ip_to_order_line_no citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  v_amount numeric;
  v_receipt bigint;
BEGIN
  SELECT LEAST(GREATEST(-COALESCE(SUM(t.actual_amount), 0) - f.actual_total_amount, 0), s.actual_total_amount), MAX(t.receipt_no)
  INTO v_amount, v_receipt
  FROM order_detail f JOIN order_detail s ON s.order_no = f.order_no AND s.order_line_no = ip_to_order_line_no::integer
  LEFT JOIN far_txn t ON t.order_no = f.order_no AND t.order_line_no = f.order_line_no AND t.txn_type_code = '1'
  WHERE f.order_no = ip_order_no AND f.order_line_no = ip_from_order_line_no::integer
  GROUP BY f.actual_total_amount, s.actual_total_amount;
  IF v_amount > 0 AND v_receipt IS NOT NULL THEN
    PERFORM move_receipt_amount(v_receipt, ip_order_no, ip_from_order_line_no::integer, ip_order_no, ip_to_order_line_no::integer, v_amount,
      NULL, ip_application, ip_application);
  END IF;
  op_ErrorNo := 0;
  op_ErrorMessage := '';
END $$;

-- The donations of a lockbox file's holding details (those the caller's criteria select): the part
-- of each payment not distributed to orders becomes a donation order of the product and rate
-- given for the payer, invoiced, and is distributed to it.
CREATE FUNCTION LCK100_CreateDonation_SP(ip_trs_job_id integer, ip_called_from citext, ip_run_mode citext, ip_org_id citext, ip_org_unit_id citext,
  ip_add_donation_line citext, ip_donation_parent_product citext, ip_donation_product_code citext, ip_donation_rate_structure citext,
  ip_donation_rate_code citext, ip_file_id bigint, ip_filter_criteria citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  v_detail record;
  v_product bigint;
  v_order citext;
  v_invoice citext;
BEGIN
  op_ErrorNo := 0;
  op_ErrorMessage := '';
  SELECT p.product_id INTO v_product FROM product p
  WHERE p.org_id = ip_org_id AND p.org_unit_id = ip_org_unit_id AND p.parent_product = ip_donation_parent_product AND p.product_code = ip_donation_product_code;
  IF v_product IS NULL THEN
    op_ErrorNo := 1;
    op_ErrorMessage := 'The donation product ' || ip_donation_parent_product || '/' || ip_donation_product_code || ' is not known.';
    RETURN;
  END IF;
  FOR v_detail IN EXECUTE
    'SELECT lck_holding_detail.*, lck_holding_detail.actual_amount - COALESCE((SELECT SUM(r.actual_receipt_amount) FROM lck_receipt_dist r'
    || ' WHERE r.org_id = lck_holding_detail.org_id AND r.org_unit_id = lck_holding_detail.org_unit_id AND r.batch = lck_holding_detail.batch'
    || ' AND r.file_id = lck_holding_detail.file_id AND r.bank_seq = lck_holding_detail.bank_seq), 0) AS donation FROM lck_holding_detail WHERE '
    || ip_filter_criteria
  LOOP
    CONTINUE WHEN v_detail.donation <= 0 OR ip_add_donation_line <> 'Y';
    v_order := (SELECT NewId FROM GetNextID('ORDER_MASTER', 'ORDER_NO', ip_called_from))::citext;
    v_invoice := lpad((SELECT NewId FROM GetNextID('ORDER_DETAIL', 'INVOICE_NO', ip_called_from))::text, 10, '0');
    INSERT INTO order_master (order_no, order_date, batch, application, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id,
      ship_master_customer_id, ship_sub_customer_id, order_status_code, order_status_date, rate_structure, currency_code, addoper)
    VALUES (v_order, CURRENT_DATE, v_detail.batch, ip_called_from, ip_org_id, ip_org_unit_id, v_detail.master_customer_id, v_detail.sub_customer_id,
      v_detail.master_customer_id, v_detail.sub_customer_id, 'A', CURRENT_DATE, ip_donation_rate_structure, v_detail.currency_code, ip_called_from);
    INSERT INTO order_detail (order_no, order_line_no, order_date, product_id, org_id, org_unit_id, parent_product, product_code, subsystem,
      invoice_no, invoice_date, due_date, line_status_code, line_status_date, ship_master_customer_id, ship_sub_customer_id, order_qty,
      base_unit_price, actual_unit_price, base_extended_amount, actual_extended_amount, base_total_amount, actual_total_amount, xrate, xrate_date,
      allow_payment_flag, rate_structure, rate_code, currency_code, line_type_code, addoper)
    SELECT v_order, 1, CURRENT_DATE, p.product_id, ip_org_id, ip_org_unit_id, p.parent_product, p.product_code, p.subsystem, v_invoice, CURRENT_DATE,
      CURRENT_DATE, 'A', CURRENT_DATE, v_detail.master_customer_id, v_detail.sub_customer_id, 1, v_detail.donation, v_detail.donation,
      v_detail.donation, v_detail.donation, v_detail.donation, v_detail.donation, COALESCE(v_detail.xrate, 1), v_detail.xrate_date, 'Y',
      ip_donation_rate_structure, ip_donation_rate_code, v_detail.currency_code, 'IP', ip_called_from
    FROM product p WHERE p.product_id = v_product;
    PERFORM usp_CallSalesTransaction(v_order, 1, v_detail.batch, NULL, NULL, ip_called_from, ip_called_from, 0, NULL, 'N', 'N');
    INSERT INTO lck_receipt_dist (batch, file_id, bank_seq, order_no, order_line_no, org_id, org_unit_id, receipt_amount, actual_receipt_amount, addoper)
    VALUES (v_detail.batch, v_detail.file_id, v_detail.bank_seq, v_order, 1, ip_org_id, ip_org_unit_id,
      round(v_detail.donation / COALESCE(NULLIF(v_detail.xrate, 0), 1), 2), v_detail.donation, ip_called_from);
  END LOOP;
END $$;

-- Customers, orders, products, inventory, web and membership.

-- The related customer's row of a new relationship (Customer relationships, before save): the
-- related customer is related back to this customer with the codes crossed, under a new id,
-- and the new row's id becomes the reciprocal id of this customer's row (saved just before).
CREATE FUNCTION usp_AddRelationshipForRelatedCustomer(ip_master_customer_id citext, ip_sub_customer_id integer, ip_related_master_customer_id citext,
  ip_related_sub_customer_id integer, ip_cus_relationship_id bigint, ip_relationship_type citext, ip_relationship_code citext, ip_reciprocal_code citext,
  ip_reciprocal_id bigint, ip_begin_date timestamp, ip_end_date timestamp, ip_primary_employer_flag citext, ip_full_time_flag citext,
  ip_job_function_code citext, ip_supervisor_name citext, ip_primary_contact_flag citext, ip_comments citext, ip_related_name citext,
  ip_user citext, ip_unused1 citext, ip_unused2 citext)
RETURNS void LANGUAGE plpgsql AS $$
DECLARE
  new_id bigint := ip_cus_relationship_id;
BEGIN
  IF EXISTS (SELECT 1 FROM cus_relationship WHERE cus_relationship_id = ip_cus_relationship_id) THEN RETURN; END IF;
  IF COALESCE(new_id, -1) <= 0 THEN
    SELECT NewId INTO new_id FROM GetNextID('CUS_RELATIONSHIP', 'CUS_RELATIONSHIP_ID', ip_user);
  END IF;
  INSERT INTO cus_relationship (cus_relationship_id, reciprocal_id, master_customer_id, sub_customer_id, related_master_customer_id,
    related_sub_customer_id, related_name, relationship_type, relationship_code, reciprocal_code, begin_date, end_date, primary_employer_flag,
    full_time_flag, job_function_code, supervisor_name, primary_contact_flag, comments, addoper)
  VALUES (new_id, ip_reciprocal_id, ip_master_customer_id, ip_sub_customer_id, ip_related_master_customer_id, ip_related_sub_customer_id,
    ip_related_name, ip_relationship_type, ip_relationship_code, ip_reciprocal_code, ip_begin_date, ip_end_date, ip_primary_employer_flag,
    ip_full_time_flag, NULLIF(ip_job_function_code, ''), ip_supervisor_name, ip_primary_contact_flag, ip_comments, ip_user);
  UPDATE cus_relationship SET reciprocal_id = new_id WHERE cus_relationship_id = ip_reciprocal_id;
END $$;

-- Duplicate merge (CUS595): the relationships between the retained and the duplicate customer go
-- (the merge would relate the retained customer to itself), and rows naming the duplicate as
-- related customer take the retained customer's name.
CREATE FUNCTION usp_DeleteDuplicateRelationship(ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext, ip_DuplSubCus integer,
  ip_RetainedCusName citext, ip_Called_From citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM cus_relationship
  WHERE (master_customer_id = ip_RetainedMastCus AND sub_customer_id = ip_RetainedSubCus AND related_master_customer_id = ip_DuplMastCus AND related_sub_customer_id = ip_DuplSubCus)
     OR (master_customer_id = ip_DuplMastCus AND sub_customer_id = ip_DuplSubCus AND related_master_customer_id = ip_RetainedMastCus AND related_sub_customer_id = ip_RetainedSubCus);
  UPDATE cus_relationship SET related_name = ip_RetainedCusName, modoper = ip_Called_From, moddate = LOCALTIMESTAMP
  WHERE related_master_customer_id = ip_DuplMastCus AND related_sub_customer_id = ip_DuplSubCus;
  op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- Duplicate merge: a volunteer record of the duplicate goes when the retained customer has one
-- in the same organization unit (the merge moves the others).
CREATE FUNCTION usp_DeleteVolunteerRelationship(ip_Called_From citext, ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext,
  ip_DuplSubCus integer, OUT op_RowCount integer, OUT op_Operation citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM cus_volunteer v WHERE v.master_customer_id = ip_DuplMastCus AND v.sub_customer_id = ip_DuplSubCus
    AND EXISTS (SELECT 1 FROM cus_volunteer r WHERE r.org_id = v.org_id AND r.org_unit_id = v.org_unit_id
      AND r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = ip_RetainedSubCus);
  GET DIAGNOSTICS op_RowCount = ROW_COUNT;
  op_Operation := 'DELETE'; op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- Duplicate merge: the retained customer keeps its names; where it has none of a kind (first,
-- middle, last name, suffix, nickname) the duplicate's is taken.
CREATE FUNCTION usp_Merge_CustomerNameDetails(ip_Called_From citext, ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext, ip_DuplSubCus integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE customer r SET first_name = COALESCE(NULLIF(r.first_name, ''), d.first_name), middle_name = COALESCE(NULLIF(r.middle_name, ''), d.middle_name),
    last_name = COALESCE(NULLIF(r.last_name, ''), d.last_name), name_suffix = COALESCE(NULLIF(r.name_suffix, ''), d.name_suffix),
    nickname = COALESCE(NULLIF(r.nickname, ''), d.nickname), modoper = $1, moddate = LOCALTIMESTAMP
  FROM customer d WHERE r.master_customer_id = $2 AND r.sub_customer_id = $3 AND d.master_customer_id = $4 AND d.sub_customer_id = $5
$$;

-- Duplicate merge: the award nominations, reviews, recognitions and sponsorships of the
-- duplicate pass to the retained customer.
CREATE FUNCTION usp_MergeAwardTables(ip_Called_From citext, ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext,
  ip_DuplSubCus integer, OUT op_RowCount integer, OUT op_Operation citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  t text; n integer;
BEGIN
  op_RowCount := 0;
  FOR t IN SELECT c.table_name FROM information_schema.columns c
    WHERE c.table_schema = current_schema() AND c.table_name IN ('awd_nominee', 'awd_nominee_nomination', 'awd_nominee_reviewer', 'awd_program',
      'awd_program_recognition', 'awd_program_reviewer', 'awd_program_sponsor') AND c.column_name = 'master_customer_id'
  LOOP
    EXECUTE format('UPDATE %I SET master_customer_id = $1, sub_customer_id = $2 WHERE master_customer_id = $3 AND sub_customer_id = $4', t)
      USING ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus;
    GET DIAGNOSTICS n = ROW_COUNT;
    op_RowCount := op_RowCount + n;
  END LOOP;
  op_Operation := 'UPDATE'; op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- Duplicate merge: the communications of the duplicate pass to the retained customer, except
-- those of a type and location the retained customer has (they go); a moved one is primary only
-- when the retained customer has no primary of its type. Their change history follows.
CREATE FUNCTION usp_UpdateCommunicationHistory(ip_Called_From citext, ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext, ip_DuplSubCus integer)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM cus_communication d WHERE d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id = ip_DuplSubCus
    AND EXISTS (SELECT 1 FROM cus_communication r WHERE r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = ip_RetainedSubCus
      AND r.comm_type_code = d.comm_type_code AND r.comm_location_code = d.comm_location_code);
  UPDATE cus_communication d SET master_customer_id = ip_RetainedMastCus, sub_customer_id = ip_RetainedSubCus, modoper = ip_Called_From, moddate = LOCALTIMESTAMP,
    primary_flag = CASE WHEN EXISTS (SELECT 1 FROM cus_communication r WHERE r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = ip_RetainedSubCus
      AND r.comm_type_code = d.comm_type_code AND r.primary_flag = 'Y') THEN 'N' ELSE d.primary_flag END
  WHERE d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id = ip_DuplSubCus;
  UPDATE cus_comm_history SET master_customer_id = ip_RetainedMastCus, sub_customer_id = ip_RetainedSubCus
  WHERE master_customer_id = ip_DuplMastCus AND sub_customer_id = ip_DuplSubCus;
END $$;

-- Duplicate merge: the folders of uploaded files to move from the duplicate to the retained
-- customer, one per award the duplicate is nominated for (award nominee attachments); the merge
-- reads them back through udf_GetCUS595_Files_Data and moves the files.
CREATE FUNCTION usp_CUS595_Files_Transfer_sp(ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext, ip_DuplSubCus integer,
  OUT op_RowCount integer, OUT op_Operation citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM cus595_files WHERE duplicate_master_customer_id = ip_DuplMastCus AND duplicate_sub_customer_id = ip_DuplSubCus;
  INSERT INTO cus595_files (duplicate_master_customer_id, duplicate_sub_customer_id, retained_master_customer_id, retained_sub_customer_id,
    upload_root, award_code, dupcus_last_first_name, retcus_last_first_name)
  SELECT DISTINCT ip_DuplMastCus, ip_DuplSubCus, ip_RetainedMastCus, ip_RetainedSubCus, 'AwardNomineeAttachments', a.award_code, d.last_first_name, r.last_first_name
  FROM awd_nominee n JOIN awd_program a ON a.award_id = n.award_id
  JOIN customer d ON d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id = ip_DuplSubCus
  JOIN customer r ON r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = ip_RetainedSubCus
  WHERE n.master_customer_id = ip_DuplMastCus AND n.sub_customer_id = ip_DuplSubCus;
  GET DIAGNOSTICS op_RowCount = ROW_COUNT;
  op_Operation := 'INSERT'; op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- The file folders recorded by the merges, for the caller to filter by duplicate and retained
-- customer (the folder names are built by the caller).
CREATE FUNCTION udf_GetCUS595_Files_Data()
RETURNS TABLE (DUPLICATE_MASTER_CUSTOMER_ID citext, DUPLICATE_SUB_CUSTOMER_ID integer, RETAINED_MASTER_CUSTOMER_ID citext, RETAINED_SUB_CUSTOMER_ID integer,
  UPLOAD_ROOT citext, AWARD_CODE citext, DUPCUS_LAST_FIRST_NAME citext, RETCUS_LAST_FIRST_NAME citext, DUPLICATE_CUSTOMER_FOLDER citext,
  RETAIN_CUSTOMER_FOLDER citext) LANGUAGE sql STABLE AS $$
  SELECT duplicate_master_customer_id, duplicate_sub_customer_id, retained_master_customer_id, retained_sub_customer_id, upload_root, award_code,
    dupcus_last_first_name, retcus_last_first_name, duplicate_master_customer_id, retained_master_customer_id
  FROM cus595_files
$$;

-- Merges a duplicate customer into the retained one, as the procedure the duplicate merge setup
-- (CustomerDuplicateMergeTables) describes: with householding on, a household merges only with a
-- household; for each active setup table in merge order, the duplicate's rows clashing on the
-- table's key with the retained customer's go when the setup says DELETE, and the duplicate's
-- rows move to the retained customer (its moved addresses after the retained ones, bill-to and
-- ship-to only when the retained customer has none); communications, relationships, volunteer and
-- award rows by their procedures. The two are then related as MERGED_FROM / MERGED_TO, companies
-- the duplicate was the primary contact of take the retained customer, the duplicate is marked
-- DUPL and merged to the retained customer, leaves its duplicate groups, and the sub-customers of
-- a duplicate master are merged too. Any failure raises and undoes the whole merge.
CREATE FUNCTION CUS595_UpdateDupCustomer_sp(ip_Called_From citext, ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext,
  ip_DuplSubCus integer, ip_RetainedCusName citext, ip_DuplCusName citext, ip_GroupId bigint, ip_TotalRecords numeric, ip_CurrentRecord numeric,
  ip_TrsJobID bigint, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  m record; k text; id1 bigint; id2 bigint; done text[] := '{}'; tbl text; mast text; sub text;
  ship_to boolean; bill_to boolean; next_seq integer;
BEGIN
  IF EXISTS (SELECT 1 FROM app_parameter WHERE parameter_name = 'USE_HOUSEHOLDING' AND parameter_value = 'Y')
    AND COALESCE((SELECT (d.customer_class_code = 'HOUSEHOLD') = (r.customer_class_code = 'HOUSEHOLD') FROM customer d, customer r
      WHERE d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id = ip_DuplSubCus
        AND r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = ip_RetainedSubCus), false) = false THEN
    RAISE EXCEPTION 'CUS595_UpdateDupCustomer_SP : Householding is enabled. You cannot merge a household with a regular customer.';
  END IF;
  PERFORM usp_CUS595_Files_Transfer_sp(ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus);
  FOR m IN SELECT lower(c.table_name) AS table_name, lower(trim(c.mast_cust_column)) AS mast, lower(trim(c.sub_cust_column)) AS sub,
      upper(trim(c.merge_fail_action_code)) AS action
    FROM cus_dup_merge_table t JOIN cus_dup_merge_column c ON c.table_name = t.table_name
    WHERE t.active_flag = 'Y' AND c.table_name NOT IN ('CUS_DUP_CUST_GROUP', 'CUS_DUP_CUST_GROUP_DETAIL') AND to_regclass(lower(t.table_name)) IS NOT NULL
    ORDER BY t.merge_order, c.table_name, c.merge_fail_action_code
  LOOP
    tbl := m.table_name; mast := m.mast; sub := m.sub;
    IF tbl IN ('cus_communication', 'cus_comm_history') THEN
      IF NOT 'comm' = ANY (done) THEN
        PERFORM usp_UpdateCommunicationHistory(ip_Called_From, ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus);
        done := array_append(done, 'comm');
      END IF;
      CONTINUE;
    ELSIF tbl LIKE 'awd\_%' THEN
      IF NOT 'award' = ANY (done) THEN
        PERFORM usp_MergeAwardTables(ip_Called_From, ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus);
        done := array_append(done, 'award');
      END IF;
      CONTINUE;
    ELSIF tbl = 'cus_relationship' AND NOT 'rel' = ANY (done) THEN
      PERFORM usp_DeleteDuplicateRelationship(ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus, ip_RetainedCusName, ip_Called_From);
      done := array_append(done, 'rel');
    ELSIF tbl = 'cus_volunteer' AND mast = 'master_customer_id' THEN
      PERFORM usp_DeleteVolunteerRelationship(ip_Called_From, ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus);
    END IF;
    IF m.action = 'DELETE' THEN
      SELECT string_agg(format('r.%I = t.%I', a.attname, a.attname), ' AND ') INTO k
      FROM pg_index i JOIN pg_attribute a ON a.attrelid = i.indrelid AND a.attnum = ANY (i.indkey)
      WHERE i.indrelid = tbl::regclass AND i.indisprimary AND a.attname NOT IN (mast, sub);
      EXECUTE format('DELETE FROM %I t WHERE t.%I = $1 AND t.%I = $2 AND EXISTS (SELECT 1 FROM %I r WHERE %s r.%I = $3 AND r.%I = $4)',
        tbl, mast, sub, tbl, COALESCE(k || ' AND', ''), mast, sub) USING ip_DuplMastCus, ip_DuplSubCus, ip_RetainedMastCus, ip_RetainedSubCus;
    END IF;
    IF tbl = 'cus_address_detail' AND mast = 'master_customer_id' THEN
      SELECT bool_or(ship_to_flag = 'Y'), bool_or(bill_to_flag = 'Y'), COALESCE(max(priority_seq) + 1, 0) INTO ship_to, bill_to, next_seq
      FROM cus_address_detail WHERE master_customer_id = ip_RetainedMastCus AND sub_customer_id = ip_RetainedSubCus;
      UPDATE cus_address_detail d SET master_customer_id = ip_RetainedMastCus, sub_customer_id = ip_RetainedSubCus, priority_seq = d.priority_seq + next_seq,
        ship_to_flag = CASE WHEN ship_to THEN 'N' ELSE d.ship_to_flag END, bill_to_flag = CASE WHEN bill_to THEN 'N' ELSE d.bill_to_flag END,
        label_name = (SELECT label_name FROM customer WHERE master_customer_id = ip_RetainedMastCus AND sub_customer_id = ip_RetainedSubCus),
        modoper = ip_Called_From, moddate = LOCALTIMESTAMP
      WHERE d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id = ip_DuplSubCus
        AND NOT EXISTS (SELECT 1 FROM cus_address_detail r WHERE r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = ip_RetainedSubCus
          AND r.cus_address_id = d.cus_address_id AND r.address_type_code = d.address_type_code);
    ELSIF tbl = 'customer' THEN
      -- Links of other customers to the duplicate (a company's primary contact, a family contact).
      EXECUTE format('UPDATE customer SET %I = $1, %I = $2 WHERE %I = $3 AND %I = $4 AND NOT (master_customer_id = $3 AND sub_customer_id = $4)',
        mast, sub, mast, sub) USING ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus;
    ELSE
      EXECUTE format('UPDATE %I SET %I = $1, %I = $2%s WHERE %I = $3 AND %I = $4', tbl, mast, sub,
        CASE WHEN EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = tbl AND column_name = 'modoper')
          THEN ', modoper = $5, moddate = LOCALTIMESTAMP' ELSE '' END, mast, sub)
        USING ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus, ip_Called_From;
    END IF;
  END LOOP;
  SELECT NewId INTO id1 FROM GetNextID('CUS_RELATIONSHIP', 'CUS_RELATIONSHIP_ID', ip_Called_From);
  SELECT NewId INTO id2 FROM GetNextID('CUS_RELATIONSHIP', 'CUS_RELATIONSHIP_ID', ip_Called_From);
  INSERT INTO cus_relationship (cus_relationship_id, reciprocal_id, master_customer_id, sub_customer_id, related_master_customer_id, related_sub_customer_id,
    related_name, relationship_type, relationship_code, reciprocal_code, primary_employer_flag, begin_date, addoper)
  VALUES (id2, id1, ip_DuplMastCus, ip_DuplSubCus, ip_RetainedMastCus, ip_RetainedSubCus, ip_RetainedCusName, 'DUPLICATE', 'MERGED_FROM', 'MERGED_TO', 'N', CURRENT_DATE, ip_Called_From),
    (id1, id2, ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus, ip_DuplCusName, 'DUPLICATE', 'MERGED_TO', 'MERGED_FROM', 'N', CURRENT_DATE, ip_Called_From);
  DELETE FROM cus_relationship WHERE master_customer_id = ip_RetainedMastCus AND sub_customer_id = ip_RetainedSubCus AND reciprocal_id > 0
    AND reciprocal_id NOT IN (SELECT cus_relationship_id FROM cus_relationship);
  UPDATE customer SET primary_contact_mast_cust_id = ip_RetainedMastCus, primary_contact_sub_cust_id = ip_RetainedSubCus
  WHERE primary_contact_mast_cust_id = ip_DuplMastCus AND primary_contact_sub_cust_id = ip_DuplSubCus AND record_type = 'C';
  UPDATE customer SET customer_status_code = 'DUPL', can_place_order_flag = 'N', merged_to_mast_cust = ip_RetainedMastCus, merged_to_sub_cust = ip_RetainedSubCus,
    customer_status_date = LOCALTIMESTAMP, modoper = ip_Called_From, moddate = LOCALTIMESTAMP
  WHERE master_customer_id = ip_DuplMastCus AND sub_customer_id = ip_DuplSubCus;
  PERFORM usp_Merge_CustomerNameDetails(ip_Called_From, ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus);
  IF ip_Called_From = 'CUS595' AND ip_GroupId > 0 THEN
    IF ip_CurrentRecord = ip_TotalRecords THEN
      DELETE FROM cus_dup_cust_group_detail WHERE dup_cust_group_id = ip_GroupId;
      DELETE FROM cus_dup_cust_group WHERE dup_cust_group_id = ip_GroupId;
    END IF;
  ELSE
    UPDATE cus_dup_cust_group g SET customer_count = g.customer_count - 1 FROM cus_dup_cust_group_detail d
    WHERE d.dup_cust_group_id = g.dup_cust_group_id AND d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id = ip_DuplSubCus;
    DELETE FROM cus_dup_cust_group_detail WHERE master_customer_id = ip_DuplMastCus AND sub_customer_id = ip_DuplSubCus;
  END IF;
  IF ip_DuplSubCus = 0 AND ip_RetainedSubCus = 0 AND EXISTS (SELECT 1 FROM customer WHERE master_customer_id = ip_DuplMastCus AND sub_customer_id > 0) THEN
    SELECT * INTO op_ErrorNo, op_ErrorMessage FROM usp_MergeSubCustomer(ip_Called_From, ip_RetainedMastCus, ip_RetainedSubCus, ip_DuplMastCus, ip_DuplSubCus,
      ip_GroupId, ip_TotalRecords, ip_CurrentRecord, ip_TrsJobID);
  END IF;
  op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- Duplicate merge of two master customers: each sub-customer of the duplicate master is merged
-- into the retained master's sub-customer of the same number, when it has one.
CREATE FUNCTION usp_MergeSubCustomer(ip_Called_From citext, ip_RetainedMastCus citext, ip_RetainedSubCus integer, ip_DuplMastCus citext, ip_DuplSubCus integer,
  ip_GroupId bigint, ip_TotalRecords numeric, ip_CurrentRecord numeric, ip_TrsJobID bigint, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  s record;
BEGIN
  FOR s IN SELECT d.sub_customer_id, d.last_first_name AS dupl_name, r.last_first_name AS retained_name FROM customer d
    JOIN customer r ON r.master_customer_id = ip_RetainedMastCus AND r.sub_customer_id = d.sub_customer_id
    WHERE d.master_customer_id = ip_DuplMastCus AND d.sub_customer_id > 0 AND COALESCE(d.customer_status_code, '') <> 'DUPL'
  LOOP
    PERFORM CUS595_UpdateDupCustomer_sp(ip_Called_From, ip_RetainedMastCus, s.sub_customer_id, ip_DuplMastCus, s.sub_customer_id, s.retained_name, s.dupl_name,
      0, 0, 0, ip_TrsJobID);
  END LOOP;
  op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- The open orders an address of a customer is on (OrdersPerAddressID): the active lines whose
-- order bills or ships to the customer, or whose line ships to the customer, with the addresses
-- of the order and of the line (0 where none) and the line's ship-to name.
CREATE FUNCTION udf_GetOpenOrders(ip_cus_address_id bigint, ip_master_customer_id citext, ip_sub_customer_id integer, ip_org_id citext, ip_org_unit_id citext)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, ORDER_DATE timestamp, SUBSYSTEM citext, LINE_STATUS_CODE citext, DESCRIPTION citext,
  BILL_ADDRESS_ID bigint, BILL_MASTER_CUSTOMER_ID citext, BILL_SUB_CUSTOMER_ID integer, SHIP_ADDRESS_ID bigint, SHIP_MASTER_CUSTOMER_ID citext,
  SHIP_SUB_CUSTOMER_ID integer, LINE_LEVEL_SHIP_ADDRESS_ID bigint, LINE_SHIP_MASTER_CUSTOMER_ID citext, LINE_SHIP_SUB_CUSTOMER_ID integer,
  LAST_FIRST_NAME citext) LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, m.order_date, d.subsystem, d.line_status_code, COALESCE(d.description, ''),
    COALESCE(m.bill_address_id, 0), COALESCE(m.bill_master_customer_id, ''), COALESCE(m.bill_sub_customer_id, 0), COALESCE(m.ship_address_id, 0),
    COALESCE(m.ship_master_customer_id, ''), COALESCE(m.ship_sub_customer_id, 0), COALESCE(d.ship_address_id, 0),
    COALESCE(d.ship_master_customer_id, m.ship_master_customer_id, ''), COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id, 0), c.last_first_name
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  LEFT JOIN customer c ON c.master_customer_id = COALESCE(d.ship_master_customer_id, m.ship_master_customer_id)
    AND c.sub_customer_id = COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id)
  WHERE d.line_status_code = 'A' AND m.org_id = $4 AND m.org_unit_id = $5
    AND ((m.bill_master_customer_id = $2 AND m.bill_sub_customer_id = $3 AND m.bill_address_id = $1)
      OR (m.ship_master_customer_id = $2 AND m.ship_sub_customer_id = $3 AND m.ship_address_id = $1)
      OR (d.ship_master_customer_id = $2 AND d.ship_sub_customer_id = $3 AND d.ship_address_id = $1))
  ORDER BY d.order_no, d.order_line_no
$$;

-- A customer's new primary address in the customer tables that name its old one: its committee
-- memberships and its opt-ins.
CREATE FUNCTION usp_PropagateAddressToCustomerTables(ip_Master_Customer_Id citext, ip_Sub_Customer_Id integer, ip_OldAddressID bigint, ip_NewAddressID bigint,
  ip_OldAddressTypeCode citext, ip_NewAddressTypeCode citext, OUT op_ErrorMessage citext, OUT op_ErrorNo integer)
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE com_committee_member SET member_address_id = ip_NewAddressID, member_address_type_code = ip_NewAddressTypeCode, moddate = LOCALTIMESTAMP
  WHERE member_mast_cust = ip_Master_Customer_Id AND member_sub_cust = ip_Sub_Customer_Id AND member_address_id = ip_OldAddressID;
  UPDATE cus_opt_in SET preferred_address_id = ip_NewAddressID, preferred_address_type_code = ip_NewAddressTypeCode, moddate = LOCALTIMESTAMP
  WHERE master_customer_id = ip_Master_Customer_Id AND sub_customer_id = ip_Sub_Customer_Id AND preferred_address_id = ip_OldAddressID;
  op_ErrorMessage := ''; op_ErrorNo := 0;
END $$;

-- The customer's new address on the open order lines given (<ORDERDATA ORDER_NO="…"
-- ORDER_LINE_NO="…" />): the order's bill-to and ship-to address where they were the customer's
-- old address, and the line's ship-to address where it was.
CREATE FUNCTION usp_UpdateAddressOnOpenOrders(ip_xml citext, ip_OldAddressID bigint, ip_NewAddressID bigint, ip_OldAddressTypeCode citext, ip_NewAddressTypeCode citext,
  ip_master_customer_id citext, ip_sub_customer_id integer, ip_user_id citext, ip_org_id citext, ip_org_unit_id citext,
  OUT op_ErrorMessage citext, OUT op_ErrorNo integer)
LANGUAGE plpgsql AS $$
BEGIN
  CREATE TEMP TABLE IF NOT EXISTS address_order_lines (order_no citext, order_line_no integer) ON COMMIT DROP;
  DELETE FROM address_order_lines;
  INSERT INTO address_order_lines SELECT x.order_no, x.order_line_no
  FROM XMLTABLE('/r/ORDERDATA' PASSING xmlparse(content '<r>' || ip_xml || '</r>') COLUMNS order_no citext PATH '@ORDER_NO', order_line_no integer PATH '@ORDER_LINE_NO') x;
  UPDATE order_master m SET bill_address_id = ip_NewAddressID, bill_address_type_code = ip_NewAddressTypeCode, modoper = ip_user_id, moddate = LOCALTIMESTAMP
  WHERE m.order_no IN (SELECT order_no FROM address_order_lines) AND m.bill_master_customer_id = ip_master_customer_id
    AND m.bill_sub_customer_id = ip_sub_customer_id AND m.bill_address_id = ip_OldAddressID;
  UPDATE order_master m SET ship_address_id = ip_NewAddressID, ship_address_type_code = ip_NewAddressTypeCode, modoper = ip_user_id, moddate = LOCALTIMESTAMP
  WHERE m.order_no IN (SELECT order_no FROM address_order_lines) AND m.ship_master_customer_id = ip_master_customer_id
    AND m.ship_sub_customer_id = ip_sub_customer_id AND m.ship_address_id = ip_OldAddressID;
  UPDATE order_detail d SET ship_address_id = ip_NewAddressID, ship_address_type_code = ip_NewAddressTypeCode, modoper = ip_user_id, moddate = LOCALTIMESTAMP
  FROM address_order_lines l WHERE l.order_no = d.order_no AND l.order_line_no = d.order_line_no AND d.ship_master_customer_id = ip_master_customer_id
    AND d.ship_sub_customer_id = ip_sub_customer_id AND d.ship_address_id = ip_OldAddressID;
  op_ErrorMessage := ''; op_ErrorNo := 0;
END $$;

-- After the address moved to the lines shipped to it (the lines given, as for
-- usp_UpdateAddressOnOpenOrders): the order's own ship-to address follows its lines' when all
-- its active lines ship to one address of the order's ship-to customer.
CREATE FUNCTION usp_UpdateAfterAddressPropagation(ip_XML citext, ip_user citext, OUT op_ErrorMessage citext, OUT op_ErrorNo integer)
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE order_master m SET ship_address_id = l.ship_address_id, ship_address_type_code = l.ship_address_type_code, modoper = ip_user, moddate = LOCALTIMESTAMP
  FROM (SELECT d.order_no, min(d.ship_address_id) AS ship_address_id, min(d.ship_address_type_code) AS ship_address_type_code FROM order_detail d
    WHERE d.line_status_code = 'A' AND d.order_no IN (SELECT x.order_no FROM XMLTABLE('/r/ORDERDATA' PASSING xmlparse(content '<r>' || ip_XML || '</r>')
      COLUMNS order_no citext PATH '@ORDER_NO') x)
    GROUP BY d.order_no, d.ship_master_customer_id, d.ship_sub_customer_id HAVING count(DISTINCT d.ship_address_id) = 1) l
  WHERE l.order_no = m.order_no AND m.ship_address_id IS DISTINCT FROM l.ship_address_id
    AND NOT EXISTS (SELECT 1 FROM order_detail o WHERE o.order_no = m.order_no AND o.line_status_code = 'A'
      AND (o.ship_master_customer_id IS DISTINCT FROM m.ship_master_customer_id OR o.ship_sub_customer_id IS DISTINCT FROM m.ship_sub_customer_id));
  op_ErrorMessage := ''; op_ErrorNo := 0;
END $$;

-- Back orders when an inventory decrease leaves a warehouse bin with less on the shelf than is
-- committed (InventoryProduct): active lines of the product from the bin, last ordered first,
-- are put on back order (status B, not fulfilled) until the committed quantity fits on the
-- shelf; the bin's committed and backordered quantities follow.
CREATE FUNCTION usp_CreateBackorders(ip_product_id bigint, ip_warehouse_id citext, ip_bin_location citext, ip_committed_wps_qty bigint,
  ip_committed_nops_qty bigint, ip_user citext)
RETURNS void LANGUAGE plpgsql AS $$
DECLARE
  excess bigint; l record; wps bigint := 0; nops bigint := 0;
BEGIN
  SELECT ip_committed_wps_qty + ip_committed_nops_qty - COALESCE(on_shelf_qty, 0) INTO excess FROM inv_product_detail
  WHERE product_id = ip_product_id AND warehouse_id = ip_warehouse_id AND bin_location = ip_bin_location;
  FOR l IN SELECT d.order_no, d.order_line_no, d.order_qty, d.fulfill_status_code FROM order_detail d
    WHERE d.product_id = ip_product_id AND d.warehouse_id = ip_warehouse_id AND d.bin_location = ip_bin_location
      AND d.line_status_code = 'A' AND d.fulfill_status_code IN ('L', 'N')
    ORDER BY d.order_date DESC, d.order_no DESC, d.order_line_no DESC
  LOOP
    EXIT WHEN COALESCE(excess, 0) <= 0;
    UPDATE order_detail SET line_status_code = 'B', line_status_date = LOCALTIMESTAMP, fulfill_status_code = 'N', modoper = ip_user, moddate = LOCALTIMESTAMP
    WHERE order_no = l.order_no AND order_line_no = l.order_line_no;
    IF l.fulfill_status_code = 'L' THEN wps := wps + l.order_qty; ELSE nops := nops + l.order_qty; END IF;
    excess := excess - l.order_qty;
  END LOOP;
  UPDATE inv_product_detail SET committed_wps_qty = COALESCE(committed_wps_qty, 0) - wps, committed_nops_qty = COALESCE(committed_nops_qty, 0) - nops,
    backordered_qty = COALESCE(backordered_qty, 0) + wps + nops, backorder_date = CASE WHEN wps + nops > 0 THEN LOCALTIMESTAMP ELSE backorder_date END,
    modoper = ip_user, moddate = LOCALTIMESTAMP
  WHERE product_id = ip_product_id AND warehouse_id = ip_warehouse_id AND bin_location = ip_bin_location;
END $$;

-- The customer most likely to be the one described (Customers.GetPotentialMatchCustomers): the
-- same e-mail address (100), else the same last and first name in the same city and state (80),
-- else the same last and first name (50); no match gives 0 and no customer.
CREATE FUNCTION usp_Get_Potential_Match_Customers(Last_Name citext, First_Name citext, Email_Address citext, State citext, City citext, Formatted_Address citext,
  OUT Potential_Match_Probability integer, OUT Match_Reason citext, OUT Potential_Match_Customer_ID citext)
LANGUAGE sql STABLE AS $$
  SELECT COALESCE(m.p, 0), COALESCE(m.r, ''), COALESCE(m.id, '') FROM (SELECT 1) o LEFT JOIN (
    SELECT 100 AS p, 'EMAIL'::citext AS r, c.master_customer_id AS id FROM cus_communication c
    WHERE COALESCE($3, '') <> '' AND c.comm_type_code = 'EMAIL' AND c.formatted_phone_address = $3
    UNION ALL
    SELECT CASE WHEN c.city = $5 AND c.state = $4 THEN 80 ELSE 50 END, CASE WHEN c.city = $5 AND c.state = $4 THEN 'NAME AND ADDRESS' ELSE 'NAME' END,
      u.master_customer_id
    FROM customer u LEFT JOIN cus_address_detail d ON d.master_customer_id = u.master_customer_id AND d.sub_customer_id = u.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address c ON c.cus_address_id = d.cus_address_id
    WHERE u.last_name = $1 AND u.first_name = $2 AND COALESCE(u.customer_status_code, '') <> 'DUPL'
    ORDER BY 1 DESC, 3 LIMIT 1) m ON true
$$;

-- A customer's latest interactions (Customer.GetLatestInteractions, usp_GetCusLatest + kind):
-- activities (private ones only with the access point VIEWPVTCONT or to their author),
-- unresolved activities, activities of its employees, order lines, order lines with an open
-- balance, receipts; newest first.
CREATE FUNCTION usp_GetCusLatestActivities(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer,
  view_private_contact_access_point citext, staff_user_id citext)
RETURNS SETOF cus_activity LANGUAGE sql STABLE AS $$
  SELECT a.* FROM cus_activity a WHERE a.org_id = $1 AND a.org_unit_id = $2 AND a.master_customer_id = $3 AND a.sub_customer_id = $4
    AND (COALESCE(a.private_contact_flag, 'N') <> 'Y' OR $5 = 'Y' OR a.staff_user_id = $6 OR a.addoper = $6)
  ORDER BY a.activity_date DESC, a.cus_activity_id DESC LIMIT 10
$$;
CREATE FUNCTION usp_GetCusLatestUnResolvedActivities(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS SETOF cus_activity LANGUAGE sql STABLE AS $$
  SELECT a.* FROM cus_activity a WHERE a.org_id = $1 AND a.org_unit_id = $2 AND a.master_customer_id = $3 AND a.sub_customer_id = $4
    AND COALESCE(a.resolved_flag, 'N') <> 'Y'
  ORDER BY a.activity_date DESC, a.cus_activity_id DESC LIMIT 10
$$;
CREATE FUNCTION usp_GetCusLatestEmpActivities(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer, Unresolved citext)
RETURNS SETOF cus_activity LANGUAGE sql STABLE AS $$
  SELECT a.* FROM cus_activity a WHERE a.org_id = $1 AND a.org_unit_id = $2 AND a.employer_mast_cust = $3 AND a.employer_sub_cust = $4
    AND ($5 <> 'Y' OR COALESCE(a.resolved_flag, 'N') <> 'Y')
  ORDER BY a.activity_date DESC, a.cus_activity_id DESC LIMIT 10
$$;
CREATE FUNCTION usp_GetCusLatestOrders(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, ORDER_DATE timestamp, SUBSYSTEM citext, PRODUCT_CODE citext, DESCRIPTION citext,
  LINE_STATUS_CODE citext, BEGIN_DATE timestamp, END_DATE timestamp, TOTAL_AMOUNT numeric, BALANCE numeric) LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, m.order_date, d.subsystem, d.product_code, d.description, d.line_status_code, d.cycle_begin_date, d.cycle_end_date,
    d.actual_total_amount, COALESCE((SELECT sum(t.actual_amount) FROM far_txn t WHERE t.order_no = d.order_no AND t.order_line_no = d.order_line_no), 0)
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  WHERE m.org_id = $1 AND m.org_unit_id = $2 AND ((m.bill_master_customer_id = $3 AND m.bill_sub_customer_id = $4)
    OR (d.ship_master_customer_id = $3 AND d.ship_sub_customer_id = $4))
  ORDER BY m.order_date DESC, d.order_no DESC, d.order_line_no LIMIT 10
$$;
CREATE FUNCTION usp_GetCusLatestOrdersWithOpenBalance(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, ORDER_DATE timestamp, SUBSYSTEM citext, PRODUCT_CODE citext, DESCRIPTION citext,
  LINE_STATUS_CODE citext, BEGIN_DATE timestamp, END_DATE timestamp, TOTAL_AMOUNT numeric, BALANCE numeric) LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, m.order_date, d.subsystem, d.product_code, d.description, d.line_status_code, d.cycle_begin_date, d.cycle_end_date,
    d.actual_total_amount, b.balance
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  JOIN (SELECT t.order_no, t.order_line_no, sum(t.actual_amount) AS balance FROM far_txn t GROUP BY t.order_no, t.order_line_no) b
    ON b.order_no = d.order_no AND b.order_line_no = d.order_line_no AND b.balance <> 0
  WHERE m.org_id = $1 AND m.org_unit_id = $2 AND m.bill_master_customer_id = $3 AND m.bill_sub_customer_id = $4
  ORDER BY m.order_date DESC, d.order_no DESC, d.order_line_no LIMIT 10
$$;
CREATE FUNCTION usp_GetCusLatestReceipts(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS SETOF far_receipt LANGUAGE sql STABLE AS $$
  SELECT r.* FROM far_receipt r WHERE r.org_id = $1 AND r.org_unit_id = $2 AND r.master_customer_id = $3 AND r.sub_customer_id = $4
  ORDER BY r.receipt_date DESC, r.receipt_no DESC LIMIT 10
$$;

-- A household's latest interactions (CustomerHousehold.GetLatestInteractions): those of its
-- active members, as usp_GetCusLatest gives them for one customer; gifts are the members'
-- fundraising order lines.
CREATE FUNCTION usp_GetCusHouseholdLatestActivities(org_id citext, org_unit_id citext, cus_household_id citext, view_private_contact_access_point citext, staff_user_id citext)
RETURNS SETOF cus_activity LANGUAGE sql STABLE AS $$
  SELECT a.* FROM cus_activity a JOIN cus_hh_member h ON h.master_customer_id = a.master_customer_id AND h.sub_customer_id = a.sub_customer_id
  WHERE a.org_id = $1 AND a.org_unit_id = $2 AND h.cus_household_id = $3 AND COALESCE(h.active_flag, 'Y') = 'Y'
    AND (COALESCE(a.private_contact_flag, 'N') <> 'Y' OR $4 = 'Y' OR a.staff_user_id = $5 OR a.addoper = $5)
  ORDER BY a.activity_date DESC, a.cus_activity_id DESC LIMIT 10
$$;
CREATE FUNCTION usp_GetCusHouseholdLatestOrders(org_id citext, org_unit_id citext, cus_household_id citext)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, ORDER_DATE timestamp, SUBSYSTEM citext, PRODUCT_CODE citext, DESCRIPTION citext,
  LINE_STATUS_CODE citext, BEGIN_DATE timestamp, END_DATE timestamp, TOTAL_AMOUNT numeric, MASTER_CUSTOMER_ID citext, SUB_CUSTOMER_ID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, m.order_date, d.subsystem, d.product_code, d.description, d.line_status_code, d.cycle_begin_date, d.cycle_end_date,
    d.actual_total_amount, h.master_customer_id, h.sub_customer_id
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  JOIN cus_hh_member h ON h.master_customer_id = m.bill_master_customer_id AND h.sub_customer_id = m.bill_sub_customer_id
  WHERE m.org_id = $1 AND m.org_unit_id = $2 AND h.cus_household_id = $3 AND COALESCE(h.active_flag, 'Y') = 'Y' AND d.subsystem <> 'FND'
  ORDER BY m.order_date DESC, d.order_no DESC, d.order_line_no LIMIT 10
$$;
CREATE FUNCTION usp_GetCusHouseholdLatestGifts(org_id citext, org_unit_id citext, cus_household_id citext)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, ORDER_DATE timestamp, SUBSYSTEM citext, PRODUCT_CODE citext, DESCRIPTION citext,
  LINE_STATUS_CODE citext, BEGIN_DATE timestamp, END_DATE timestamp, TOTAL_AMOUNT numeric, MASTER_CUSTOMER_ID citext, SUB_CUSTOMER_ID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, m.order_date, d.subsystem, d.product_code, d.description, d.line_status_code, d.cycle_begin_date, d.cycle_end_date,
    d.actual_total_amount, h.master_customer_id, h.sub_customer_id
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  JOIN cus_hh_member h ON h.master_customer_id = m.bill_master_customer_id AND h.sub_customer_id = m.bill_sub_customer_id
  WHERE m.org_id = $1 AND m.org_unit_id = $2 AND h.cus_household_id = $3 AND COALESCE(h.active_flag, 'Y') = 'Y' AND d.subsystem = 'FND'
  ORDER BY m.order_date DESC, d.order_no DESC, d.order_line_no LIMIT 10
$$;

-- What a customer is involved in (Customer.GetInvolvementInfo): its active order lines by
-- subsystem (memberships, subscriptions, meetings, …) and its committee memberships, with
-- their dates.
CREATE FUNCTION usp_GetCusInvolvementInfo(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS TABLE (INVOLVEMENT_TYPE citext, DESCRIPTION citext, BEGIN_DATE timestamp, END_DATE timestamp) LANGUAGE sql STABLE AS $$
  SELECT d.subsystem, COALESCE(d.description, d.product_code), d.cycle_begin_date, d.cycle_end_date
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  WHERE m.org_id = $1 AND m.org_unit_id = $2 AND d.ship_master_customer_id = $3 AND d.ship_sub_customer_id = $4 AND d.line_status_code = 'A'
  UNION ALL
  SELECT 'COMMITTEE', c.label_name, m.begin_date, m.end_date FROM com_committee_member m
  JOIN customer c ON c.master_customer_id = m.committee_mast_cust AND c.sub_customer_id = m.committee_sub_cust
  WHERE m.member_mast_cust = $3 AND m.member_sub_cust = $4
  ORDER BY 1, 3 DESC
$$;

-- The online group of a customer (Customer.AffiliateManagementValue), by kind: CONTROLLER, the
-- names of the customers whose segment it controls; MEMBER, the names of the companies it is an
-- employee segment member of; SEGMENT, the names of those controlling the company's segment.
CREATE FUNCTION udf_GetCusSegmentData(ip_master_customer_id citext, ip_sub_customer_id integer, ip_data_type citext)
RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT string_agg(c.label_name, ', ' ORDER BY c.label_name)::citext FROM customer c
  WHERE ($3 = 'CONTROLLER' AND EXISTS (SELECT 1 FROM cus_segment_control s WHERE s.master_customer_id = $1 AND s.sub_customer_id = $2
      AND s.segment_qualifier1 = c.master_customer_id AND s.segment_qualifier2 = c.sub_customer_id::text))
    OR ($3 = 'MEMBER' AND EXISTS (SELECT 1 FROM cus_segment_member s WHERE s.master_customer_id = $1 AND s.sub_customer_id = $2
      AND s.segment_qualifier1 = c.master_customer_id AND s.segment_qualifier2 = c.sub_customer_id::text))
    OR ($3 = 'SEGMENT' AND EXISTS (SELECT 1 FROM cus_segment_control s WHERE s.segment_qualifier1 = $1 AND s.segment_qualifier2 = $2::text
      AND s.master_customer_id = c.master_customer_id AND s.sub_customer_id = c.sub_customer_id))
$$;

-- When the business intelligence data a customer's figures come from was last refreshed (the
-- run control's last refresh), NULL when never.
CREATE FUNCTION udf_GetLastRefreshDate(ip_master_customer_id citext, ip_sub_customer_id integer)
RETURNS timestamp LANGUAGE sql STABLE AS $$
  SELECT max(last_refresh) FROM bis_run_control
$$;

-- Fundraising event registrations for a registrant's family members (Customer
-- CreateRegistrationForFamilyMember): each customer of the comma-separated list (master id,
-- or master-sub) is registered for the parent registrant's event, in its team, under it.
CREATE FUNCTION usp_CreateFamilyMemberRegistration(pv_WalkerRegistrants citext, pv_ParentWalkerRegistrant_ID bigint, pv_Addoper citext, pv_Adddate timestamp,
  OUT po_err_num integer, OUT po_err_txt citext)
LANGUAGE plpgsql AS $$
DECLARE
  w text; id text[]; new_id bigint;
BEGIN
  FOREACH w IN ARRAY string_to_array(pv_WalkerRegistrants, ',') LOOP
    CONTINUE WHEN trim(w) = '';
    id := regexp_match(trim(w), '^(.*?)(?:-(\d+))?$');
    SELECT NewId INTO new_id FROM GetNextID('FND_EVENT_REGISTRANT', 'FND_EVENT_REGISTRANT_ID', pv_Addoper);
    INSERT INTO fnd_event_registrant (fnd_event_registrant_id, fnd_event_detail_id, master_customer_id, sub_customer_id, fnd_event_team_id,
      team_captain_registrant_id, registration_date, org_id, org_unit_id, registrant_status_code, addoper, adddate)
    SELECT new_id, p.fnd_event_detail_id, id[1], COALESCE(id[2]::integer, 0), p.fnd_event_team_id, p.fnd_event_registrant_id, pv_Adddate,
      p.org_id, p.org_unit_id, p.registrant_status_code, pv_Addoper, pv_Adddate
    FROM fnd_event_registrant p WHERE p.fnd_event_registrant_id = pv_ParentWalkerRegistrant_ID;
  END LOOP;
  po_err_num := 0; po_err_txt := '';
END $$;

-- The opt-in options a customer is not opted in to (UnSubscribedOptionsList), of one option
-- type when given.
CREATE FUNCTION usp_GetCustomerUnsubscribedOptions(ip_MasterCustomerId citext, ip_SubCustomerId integer, ip_OptionType citext DEFAULT NULL)
RETURNS TABLE (MasterCustomerId citext, SubCustomerId integer, AllowEmailFlag citext, AllowFaxFlag citext, AllowMailFlag citext,
  DefaultCommunicationMethodCode citext, OptionDescription citext, OptionShortName citext, OptionShortSubname citext, OptionTypeCode citext,
  ProductId bigint, PromotionFlag citext) LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY SELECT ip_MasterCustomerId, ip_SubCustomerId, o.allow_email_flag, o.allow_fax_flag, o.allow_mail_flag, o.default_communication_method_code,
    o.option_descr, o.option_short_name, o.option_short_subname, o.option_type_code, o.product_id::bigint, o.promotional_flag
  FROM mkt_opt_in_options_vw o
  WHERE (ip_OptionType IS NULL OR o.option_type_code = ip_OptionType)
    AND NOT EXISTS (SELECT 1 FROM cus_opt_in i WHERE i.master_customer_id = ip_MasterCustomerId AND i.sub_customer_id = ip_SubCustomerId
      AND i.option_type_code = o.option_type_code AND i.option_short_name = o.option_short_name
      AND COALESCE(i.option_short_subname, '') = COALESCE(o.option_short_subname, '') AND i.opted_in_flag = 'Y')
  ORDER BY o.option_type_code, o.option_short_name, o.option_short_subname;
END $$;

-- The ways each opt-in option can reach a customer (CustomerOptIn's delivery methods): by
-- e-mail or fax to each of its e-mail addresses and fax numbers, by mail to each of its
-- addresses, as the option allows; the code is the communication type and location (address
-- type), the text the address itself.
CREATE FUNCTION udf_GetDeliveryMethodForCustomerOptIn(ip_master_customer_id citext, ip_sub_customer_id integer)
RETURNS TABLE (CATEGORY_CODE citext, OPTION_CODE citext, DEFAULT_COMMUNICATION_METHOD_CODE citext, DELIVERY_METHOD_COMMUNICATION_TYPE_CODE citext,
  DELIVERY_METHOD_ADDRESS_TYPE_CODE citext, DELIVERY_METHOD_FULL_FORMATTED_ADDRESS citext, DELIVERY_METHOD_ADDRESS_ID bigint) LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY SELECT o.option_short_name, o.option_short_subname, o.default_communication_method_code, c.comm_type_code, c.comm_location_code,
    c.formatted_phone_address, NULL::bigint
  FROM mkt_opt_in_options_vw o JOIN cus_communication c ON c.master_customer_id = ip_master_customer_id AND c.sub_customer_id = ip_sub_customer_id
    AND ((c.comm_type_code = 'EMAIL' AND o.allow_email_flag = 'Y') OR (c.comm_type_code = 'FAX' AND o.allow_fax_flag = 'Y'))
  UNION ALL
  SELECT o.option_short_name, o.option_short_subname, o.default_communication_method_code, 'MAIL'::citext, d.address_type_code,
    concat_ws(', ', a.address_1, a.city, a.state, a.postal_code)::citext, d.cus_address_id
  FROM mkt_opt_in_options_vw o JOIN cus_address_detail d ON d.master_customer_id = ip_master_customer_id AND d.sub_customer_id = ip_sub_customer_id
    AND o.allow_mail_flag = 'Y'
  JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
END $$;

-- A sales representative of an order line copied to the order's other lines that have no such
-- representative (OrderMaster.CopySalesRepsToOtherCommissionableOrderLines), each copy under a
-- new id.
CREATE FUNCTION usp_CopySalesRepsToOtherOrderLines(ip_OrderDetailSalesRepId bigint, ip_UserId citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  r order_detail_sales_rep; l record;
BEGIN
  SELECT * INTO r FROM order_detail_sales_rep WHERE order_detail_sales_rep_id = ip_OrderDetailSalesRepId;
  FOR l IN SELECT d.order_line_no FROM order_detail d WHERE d.order_no = r.order_no AND d.order_line_no <> r.order_line_no
    AND NOT EXISTS (SELECT 1 FROM order_detail_sales_rep s WHERE s.order_no = d.order_no AND s.order_line_no = d.order_line_no
      AND s.sales_rep_mast_cust_id = r.sales_rep_mast_cust_id AND s.sales_rep_sub_cust_id = r.sales_rep_sub_cust_id)
  LOOP
    r.order_detail_sales_rep_id := (SELECT NewId FROM GetNextID('ORDER_DETAIL_SALES_REP', 'ORDER_DETAIL_SALES_REP_ID', ip_UserId));
    r.order_line_no := l.order_line_no;
    r.addoper := ip_UserId; r.adddate := LOCALTIMESTAMP; r.modoper := NULL; r.moddate := NULL; r.concurrency_id := 0;
    INSERT INTO order_detail_sales_rep SELECT r.*;
  END LOOP;
  op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- The components of a product and, level by level, of its package components (OrderMaster,
-- ProductComponent), with the package's selection type.
CREATE FUNCTION usp_GetComponentsForProduct(Product_Id bigint)
RETURNS TABLE (PRODUCT_ID bigint, COMPONENT_PRODUCT_ID bigint, RATE_STRUCTURE citext, RATE_CODE citext, RATE_METHOD_CODE citext, COMPONENT_QTY numeric,
  ACTIVE_FLAG citext, ORDER_LINES_TO_BE_CREATED integer, LEVEL integer, STANDING_ORDER_STATUS_CODE citext, PACKAGE_SELECTION_TYPE_CODE citext,
  STANDING_ORDER_SHIP_DATE timestamp) LANGUAGE sql STABLE AS $$
  WITH RECURSIVE c AS (
    SELECT p.*, 1 AS level FROM product_component p WHERE p.product_id = $1
    UNION ALL
    SELECT p.*, c.level + 1 FROM product_component p JOIN c ON p.product_id = c.component_product_id WHERE c.level < 10)
  SELECT c.product_id, c.component_product_id, c.rate_structure, c.rate_code, c.rate_method_code, c.component_qty::numeric, c.active_flag,
    c.order_lines_to_be_created::integer, c.level, c.standing_order_status_code, pr.package_selection_type_code, c.standing_order_ship_date
  FROM c LEFT JOIN product pr ON pr.product_id = c.product_id ORDER BY c.level, c.product_id, c.priority_seq
$$;

-- Empties the customer list of a purchasing group (OrderPurchasingGroup.ClearMyList).
CREATE FUNCTION usp_Clear_Purchasing_Group_List(IP_ORG_ID citext, IP_ORG_UNIT_ID citext, IP_MODOPER citext, IP_PURCHASING_GROUP citext,
  OUT OP_ERROR_NO integer, OUT OP_ERROR_MESSAGE citext)
LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM ord_purchasing_group_dtl WHERE org_id = IP_ORG_ID AND org_unit_id = IP_ORG_UNIT_ID AND purchasing_group = IP_PURCHASING_GROUP;
  OP_ERROR_NO := 0; OP_ERROR_MESSAGE := '';
END $$;

-- Whether an advertising line is fulfilled (OrderDetail, by its product's invoice rule): Y once
-- its media is available to invoice (on or before today), else N.
CREATE FUNCTION udf_GetAdvFulfillStatus(ip_invoice_rule_code citext, ip_available_to_invoice_date timestamp, ip_order_date timestamp,
  ip_linked_product_id bigint, ip_unused1 citext, ip_unused2 citext)
RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT (CASE WHEN $2 IS NOT NULL AND $2 <= CURRENT_DATE THEN 'Y' ELSE 'N' END)::citext
$$;

-- The rate of a subscription product flagged for audit (an audit type code) that applies on a
-- date (OrderDetail's RI audit rate): in the given rate structure, else in the default one.
CREATE FUNCTION udf_GetRateWithRIAuditTypeFlag(ip_product_id bigint, ip_rate_structure citext, ip_default_rate_structure citext, ip_order_date timestamp)
RETURNS TABLE (RATE_STRUCTURE citext, RATE_CODE citext) LANGUAGE sql STABLE AS $$
  SELECT r.rate_structure, r.rate_code FROM product_rate_code r
  WHERE r.product_id = $1 AND r.rate_structure IN ($2, $3) AND COALESCE(r.audit_type_code, '') <> '' AND COALESCE(r.active_flag, 'Y') = 'Y'
    AND EXISTS (SELECT 1 FROM product_pricing p WHERE p.product_id = r.product_id AND p.rate_structure = r.rate_structure AND p.rate_code = r.rate_code
      AND p.price_begin_date <= $4)
  ORDER BY (r.rate_structure = $2) DESC, r.sort_order LIMIT 1
$$;

-- The attendance flag and grade of the meeting lines given (<ORDERDETAIL ORDER_NO="…"
-- ORDER_LINE_NO="…" ATTENDANCE_FLAG="…" GRADE_CODE="…" />, Product.SaveMTGOrderDetail).
CREATE FUNCTION usp_UpdateOrderDetail(ip_xml citext, ip_userId citext)
RETURNS void LANGUAGE sql AS $$
  UPDATE order_detail d SET attendance_flag = NULLIF(x.attendance_flag, ''), grade_code = NULLIF(x.grade_code, ''), modoper = $2, moddate = LOCALTIMESTAMP
  FROM XMLTABLE('/r/ORDERDETAIL' PASSING xmlparse(content '<r>' || $1 || '</r>') COLUMNS order_no citext PATH '@ORDER_NO',
    order_line_no integer PATH '@ORDER_LINE_NO', attendance_flag citext PATH '@ATTENDANCE_FLAG', grade_code citext PATH '@GRADE_CODE') x
  WHERE d.order_no = x.order_no AND d.order_line_no = x.order_line_no
$$;

-- How often a rate structure is used by product rates and order lines (RateStructure; more
-- than 0 means in use).
CREATE FUNCTION CheckForRateStructure_sp(input_rate citext, INOUT "check" integer)
LANGUAGE sql STABLE AS $$
  SELECT ((SELECT count(*) FROM product_rate_code WHERE rate_structure = $1) + (SELECT count(*) FROM order_detail WHERE rate_structure = $1))::integer
$$;

-- Puts an order line on hold (status H) while shipping is maintained.
CREATE FUNCTION SetLineStatusToHold_sp(OrderNo citext, Order_Line integer, ModOper citext)
RETURNS void LANGUAGE sql AS $$
  UPDATE order_detail SET line_status_code = 'H', line_status_date = LOCALTIMESTAMP, modoper = $3, moddate = LOCALTIMESTAMP
  WHERE order_no = $1 AND order_line_no = $2
$$;

-- The ids of the products of an organization unit in a subsystem, class, category (and
-- subcategory) and with a keyword, each where given, comma-separated (ProductDirectory).
CREATE FUNCTION Product_Directory_sp(p_org_id citext, p_org_unit_id citext, pstrSubsystem citext, pstrProductClass citext, pstrCategory citext,
  pstrSubCategory citext, pstrKeyword citext, OUT pstrProdIDs citext)
LANGUAGE sql STABLE AS $$
  SELECT COALESCE(string_agg(p.product_id::text, ',' ORDER BY p.product_id), '')::citext FROM product p
  WHERE p.org_id = $1 AND p.org_unit_id = $2 AND (COALESCE($3, '') = '' OR p.subsystem = $3) AND (COALESCE($4, '') = '' OR p.product_class_code = $4)
    AND (COALESCE($5, '') = '' OR EXISTS (SELECT 1 FROM product_category c WHERE c.product_id = p.product_id AND c.category = $5))
    AND (COALESCE($6, '') = '' OR EXISTS (SELECT 1 FROM product_category c WHERE c.product_id = p.product_id AND c.category = $6))
    AND (COALESCE($7, '') = '' OR EXISTS (SELECT 1 FROM product_keyword k WHERE k.product_id = p.product_id AND k.keyword = $7))
$$;

-- The first of the rate structures given (comma-separated, best first) in which the product
-- offers the rate code with a price in the currency (the web membership renewal price lists).
CREATE FUNCTION udf_GetAvailableRateStructureForProduct(ip_product_id bigint, ip_rate_code citext, ip_currency_code citext, ip_rate_structures citext)
RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT s.rs::citext FROM unnest(string_to_array($4, ',')) WITH ORDINALITY s(rs, n)
  WHERE EXISTS (SELECT 1 FROM product_pricing p WHERE p.product_id = $1 AND p.rate_structure = trim(s.rs) AND p.rate_code = $2
    AND COALESCE(p.currency_code, $3) = $3)
  ORDER BY s.n LIMIT 1
$$;

-- The chapter membership products linked to the postal code of a customer's primary address
-- (WebShoppingCartItem adds them with a membership product), the product itself excepted.
CREATE FUNCTION udf_GetZipLinkedChapters(ip_product_id bigint, ip_master_customer_id citext, ip_sub_customer_id integer, ip_language citext)
RETURNS TABLE (CHAPTER_PRODUCT_ID bigint) LANGUAGE sql STABLE AS $$
  SELECT DISTINCT l.product_id FROM mbr_product_postal_link l
  JOIN cus_address_detail d ON d.master_customer_id = $2 AND d.sub_customer_id = $3 AND d.priority_seq = 0
  JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE l.product_id <> $1 AND a.postal_code BETWEEN l.postal_code_from AND COALESCE(l.postal_code_to, l.postal_code_from)
    AND (l.country_code IS NULL OR l.country_code = a.country_code)
$$;

-- A customer's last, first name (the purchasing group list, family contacts).
CREATE FUNCTION GetCustomerLastFirstName(ip_master_customer_id citext, ip_sub_customer_id integer)
RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT last_first_name FROM customer WHERE master_customer_id = $1 AND sub_customer_id = $2
$$;

-- The household's customer takes the communications of its address owner (the active member
-- whose primary address is the household's), where it has none of a type and location; with
-- UPDATE_CONSTITUENT Y it also takes the owner's label name.
CREATE FUNCTION CUS_HH_Create_Communication(CUS_Household_ID citext, HH_MASTER_CUSTOMER_ID citext, HH_SUB_CUSTOMER_ID integer, UPDATE_CONSTITUENT citext, USERID citext)
RETURNS void LANGUAGE plpgsql AS $$
#variable_conflict use_column
DECLARE
  o record;
BEGIN
  SELECT m.master_customer_id, m.sub_customer_id INTO o FROM cus_hh_member m JOIN cus_household h ON h.cus_household_id = m.cus_household_id
  JOIN cus_address_detail d ON d.master_customer_id = m.master_customer_id AND d.sub_customer_id = m.sub_customer_id AND d.cus_address_id = h.address_id
  WHERE m.cus_household_id = $1 AND COALESCE(m.active_flag, 'Y') = 'Y' ORDER BY d.priority_seq LIMIT 1;
  IF o IS NULL THEN RETURN; END IF;
  INSERT INTO cus_communication (master_customer_id, sub_customer_id, comm_type_code, comm_location_code, primary_flag, active_flag, formatted_phone_address,
    phone_country_code, phone_area_code, phone_number, phone_extension, country_code, search_phone_address, addoper)
  SELECT $2, $3, c.comm_type_code, c.comm_location_code, c.primary_flag, c.active_flag, c.formatted_phone_address, c.phone_country_code, c.phone_area_code,
    c.phone_number, c.phone_extension, c.country_code, c.search_phone_address, $5
  FROM cus_communication c WHERE c.master_customer_id = o.master_customer_id AND c.sub_customer_id = o.sub_customer_id
  ON CONFLICT DO NOTHING;
  IF $4 = 'Y' THEN
    UPDATE customer h SET label_name = c.label_name, modoper = $5, moddate = LOCALTIMESTAMP FROM customer c
    WHERE h.master_customer_id = $2 AND h.sub_customer_id = $3 AND c.master_customer_id = o.master_customer_id AND c.sub_customer_id = o.sub_customer_id;
  END IF;
END $$;

-- A household's new address passed to its active members (CustomerHousehold): the member
-- address details of the old address move to the new one, the household takes it, and with
-- Process_Orders Y the members' open orders on the old address follow.
CREATE FUNCTION CUS_HH_Address_Refresh(CUS_Household_ID citext, Old_Address_ID bigint, New_Address_ID bigint, MODOPER citext, Process_Orders citext)
RETURNS void LANGUAGE plpgsql AS $$
#variable_conflict use_column
DECLARE
  m record;
BEGIN
  UPDATE cus_household SET address_id = NULLIF(New_Address_ID, 0), modoper = $4, moddate = LOCALTIMESTAMP WHERE cus_household_id = $1;
  IF COALESCE(Old_Address_ID, 0) = 0 OR COALESCE(New_Address_ID, 0) = 0 THEN RETURN; END IF;
  FOR m IN SELECT h.master_customer_id, h.sub_customer_id FROM cus_hh_member h WHERE h.cus_household_id = $1 AND COALESCE(h.active_flag, 'Y') = 'Y' LOOP
    UPDATE cus_address_detail d SET cus_address_id = New_Address_ID, modoper = $4, moddate = LOCALTIMESTAMP
    WHERE d.master_customer_id = m.master_customer_id AND d.sub_customer_id = m.sub_customer_id AND d.cus_address_id = Old_Address_ID
      AND NOT EXISTS (SELECT 1 FROM cus_address_detail n WHERE n.master_customer_id = d.master_customer_id AND n.sub_customer_id = d.sub_customer_id
        AND n.cus_address_id = New_Address_ID AND n.address_type_code = d.address_type_code);
    IF Process_Orders = 'Y' THEN
      UPDATE order_master SET bill_address_id = New_Address_ID, modoper = $4, moddate = LOCALTIMESTAMP
      WHERE bill_master_customer_id = m.master_customer_id AND bill_sub_customer_id = m.sub_customer_id AND bill_address_id = Old_Address_ID
        AND order_no IN (SELECT order_no FROM order_detail WHERE line_status_code = 'A');
      UPDATE order_master SET ship_address_id = New_Address_ID, modoper = $4, moddate = LOCALTIMESTAMP
      WHERE ship_master_customer_id = m.master_customer_id AND ship_sub_customer_id = m.sub_customer_id AND ship_address_id = Old_Address_ID
        AND order_no IN (SELECT order_no FROM order_detail WHERE line_status_code = 'A');
      UPDATE order_detail SET ship_address_id = New_Address_ID, modoper = $4, moddate = LOCALTIMESTAMP
      WHERE ship_master_customer_id = m.master_customer_id AND ship_sub_customer_id = m.sub_customer_id AND ship_address_id = Old_Address_ID AND line_status_code = 'A';
    END IF;
  END LOOP;
END $$;

-- The address a household lives at (CustomerHousehold): the household's own address, else the
-- primary address of the member given (master id, or master-sub).
CREATE FUNCTION CUS_HH_Address_Search(CUS_Household_ID citext, Customer_ID citext, OUT Address_ID bigint)
LANGUAGE sql STABLE AS $$
  SELECT COALESCE((SELECT address_id FROM cus_household WHERE cus_household_id = $1),
    (SELECT d.cus_address_id FROM cus_address_detail d WHERE d.master_customer_id = split_part($2, '-', 1)
      AND d.sub_customer_id = COALESCE(NULLIF(split_part($2, '-', 2), '')::integer, 0) ORDER BY d.priority_seq LIMIT 1))
$$;

-- Nothing to prepare here (ORD660_SP's user-defined table types are SQL Server's).
CREATE FUNCTION AddUserDefinedTypeToTempDB() RETURNS void LANGUAGE sql AS $$ SELECT $$;

-- The download files of digital products put on their order lines (ECD620, OrderDetail): each
-- active line of the organization unit's product (by code and parent product, where given, and
-- the caller's filter) gets each of the product's files valid on the process date that it does
-- not have, downloadable for the file's allowed time (days, or hours). Lines are only counted
-- unless the run inserts records in PROD mode; the log message tells how many.
CREATE FUNCTION ECD620_SP(pn_Trs_JOB_ID bigint, pv_Run_Mode citext, pv_Org_ID citext, pv_Org_Unit_ID citext, pd_Process_Date timestamp, pv_Product_Code citext,
  pv_Parent_Product citext, pv_Additional_Filter citext, pb_Insert_Records boolean, OUT pn_Error_Code integer, OUT pv_Error_Msg citext, OUT pv_Log_Msg citext)
LANGUAGE plpgsql AS $$
DECLARE
  n integer;
BEGIN
  EXECUTE format('CREATE TEMP TABLE ecd620_files ON COMMIT DROP AS SELECT ORDER_DETAIL.order_no, ORDER_DETAIL.order_line_no, f.file_id, f.allowed_time_to_download,
      f.time_to_download_unit_code
    FROM order_detail ORDER_DETAIL JOIN dcd_setup f ON f.product_id = ORDER_DETAIL.product_id AND f.valid_from <= $1 AND (f.valid_to IS NULL OR f.valid_to >= $1)
    WHERE ORDER_DETAIL.org_id = $2 AND ORDER_DETAIL.org_unit_id = $3 AND ORDER_DETAIL.line_status_code = ''A''
      AND (COALESCE($4, '''') = '''' OR ORDER_DETAIL.product_code = $4) AND (COALESCE($5, '''') = '''' OR ORDER_DETAIL.parent_product = $5)
      AND NOT EXISTS (SELECT 1 FROM order_detail_ecd_info e WHERE e.order_no = ORDER_DETAIL.order_no AND e.order_line_no = ORDER_DETAIL.order_line_no AND e.file_id = f.file_id)
      AND (%s)', COALESCE(NULLIF(pv_Additional_Filter, ''), '1=1'))
    USING pd_Process_Date, pv_Org_ID, pv_Org_Unit_ID, pv_Product_Code, pv_Parent_Product;
  SELECT count(*) INTO n FROM ecd620_files;
  IF pb_Insert_Records AND pv_Run_Mode = 'PROD' THEN
    INSERT INTO order_detail_ecd_info (order_no, order_line_no, file_id, status_date, download_count, download_until_date, status, addoper)
    SELECT order_no, order_line_no, file_id, pd_Process_Date, 0,
      CASE WHEN allowed_time_to_download IS NULL THEN NULL WHEN time_to_download_unit_code ILIKE 'HOUR%'
        THEN pd_Process_Date + allowed_time_to_download * interval '1 hour' ELSE pd_Process_Date + allowed_time_to_download * interval '1 day' END,
      'ACTIVE', 'ECD620'
    FROM ecd620_files;
  END IF;
  DROP TABLE ecd620_files;
  pn_Error_Code := 0; pv_Error_Msg := ''; pv_Log_Msg := n || ' file(s) for order lines';
END $$;

-- Transcripts of a meeting product's registrants (Product.CreateTranscripts): each active line
-- of the product (of every session of its parent product, with UpdateForAllSessions) whose
-- registrant attended (attendance flag Y) or, where asked, did not, gets a transcript row
-- unless it has one.
CREATE FUNCTION usp_Attendees_Transcripts_Upload(ip_Parent_Product citext, ip_PRODUCT_ID bigint, ip_UpdateForAllSessions boolean, ip_Transcript_For_Attendees boolean,
  ip_Transcript_For_No_SHOW boolean, ip_Transcript_Created_Flag citext, ip_org_id citext, ip_org_unit_id citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  l record;
BEGIN
  FOR l IN SELECT d.order_no, d.order_line_no, d.product_id, d.ship_master_customer_id, d.ship_sub_customer_id, d.attendance_flag, d.grade_code,
      d.cycle_begin_date, d.cycle_end_date, p.long_name, p.short_name
    FROM order_detail d JOIN product p ON p.product_id = d.product_id
    WHERE d.org_id = ip_org_id AND d.org_unit_id = ip_org_unit_id AND d.line_status_code = 'A'
      AND (d.product_id = ip_PRODUCT_ID OR (ip_UpdateForAllSessions AND p.parent_product = ip_Parent_Product))
      AND ((ip_Transcript_For_Attendees AND d.attendance_flag = 'Y') OR (ip_Transcript_For_No_SHOW AND COALESCE(d.attendance_flag, 'N') <> 'Y'))
      AND NOT EXISTS (SELECT 1 FROM trn_cus_transcript t WHERE t.order_no = d.order_no AND t.order_line_no = d.order_line_no)
  LOOP
    INSERT INTO trn_cus_transcript (trn_cus_transcript_id, org_id, org_unit_id, master_customer_id, sub_customer_id, product_id, program_title,
      start_date, end_date, order_no, order_line_no, attendance_flag, grade_code, trn_verify_flag, addoper)
    VALUES ((SELECT NewId FROM GetNextID('TRN_CUS_TRANSCRIPT', 'TRN_CUS_TRANSCRIPT_ID', 'TRN')), ip_org_id, ip_org_unit_id, l.ship_master_customer_id,
      l.ship_sub_customer_id, l.product_id, COALESCE(l.long_name, l.short_name), l.cycle_begin_date, l.cycle_end_date, l.order_no, l.order_line_no,
      COALESCE(l.attendance_flag, 'N'), l.grade_code, ip_Transcript_Created_Flag, 'TRN');
  END LOOP;
  op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- Duplicate merge of every duplicate group that names its retained customer (CUS595): each other
-- member of the group is merged into the retained customer by CUS595_UpdateDupCustomer_sp, the
-- group going with its last member; the group is marked merged.
CREATE FUNCTION CUS595_UpdateDupCustomers_sp(ip_Called_From citext, ip_TrsJobID bigint, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  g record; d record; total integer; n integer;
BEGIN
  FOR g IN SELECT * FROM cus_dup_cust_group WHERE COALESCE(merge_completed_flag, 'N') <> 'Y' AND retained_mast_cust IS NOT NULL LOOP
    SELECT count(*) INTO total FROM cus_dup_cust_group_detail WHERE dup_cust_group_id = g.dup_cust_group_id
      AND NOT (master_customer_id = g.retained_mast_cust AND sub_customer_id = g.retained_sub_cust);
    n := 0;
    UPDATE cus_dup_cust_group SET merge_completed_flag = 'Y', merge_date = LOCALTIMESTAMP WHERE dup_cust_group_id = g.dup_cust_group_id;
    FOR d IN SELECT x.master_customer_id, x.sub_customer_id, c.last_first_name, r.last_first_name AS retained_name FROM cus_dup_cust_group_detail x
      JOIN customer c ON c.master_customer_id = x.master_customer_id AND c.sub_customer_id = x.sub_customer_id
      JOIN customer r ON r.master_customer_id = g.retained_mast_cust AND r.sub_customer_id = g.retained_sub_cust
      WHERE x.dup_cust_group_id = g.dup_cust_group_id AND NOT (x.master_customer_id = g.retained_mast_cust AND x.sub_customer_id = g.retained_sub_cust)
      ORDER BY x.master_customer_id, x.sub_customer_id
    LOOP
      n := n + 1;
      PERFORM CUS595_UpdateDupCustomer_sp(ip_Called_From, g.retained_mast_cust, g.retained_sub_cust, d.master_customer_id, d.sub_customer_id, d.retained_name,
        d.last_first_name, g.dup_cust_group_id, total, n, ip_TrsJobID);
    END LOOP;
  END LOOP;
  op_ErrorNo := 0; op_ErrorMessage := '';
END $$;

-- Whether the merge setup can move a table's customer columns (CUS595): Y when each column named
-- for the table exists in it, else N with the missing ones.
CREATE FUNCTION CUS595_Constraint_sp(ip_Table_Name citext, OUT op_Valid_Flag citext, OUT op_ErrorMessage citext)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN count(*) FILTER (WHERE k.column_name IS NULL) = 0 THEN 'Y' ELSE 'N' END::citext,
    COALESCE(string_agg(m.col, ', ') FILTER (WHERE k.column_name IS NULL), '')::citext
  FROM (SELECT lower(mast_cust_column) AS col FROM cus_dup_merge_column WHERE table_name = $1
        UNION SELECT lower(sub_cust_column) FROM cus_dup_merge_column WHERE table_name = $1) m
  LEFT JOIN information_schema.columns k ON k.table_schema = current_schema() AND k.table_name = lower($1) AND k.column_name = m.col
$$;

-- Renews an order (OrderMaster.Renew, ORD650): the active order lines the filter selects
-- (ORDER_DETAIL.…, of the organization unit) whose cycle ends between the dates given are
-- copied onto a new order for the same customers, each line's new cycle starting the day after
-- the old one ended and lasting as long, not yet invoiced or fulfilled; the old lines' order is
-- the new order's original order. op_ErrorMessage gives the new order's number (op_ErrorNo 0),
-- or why nothing was renewed (op_ErrorNo 1).
CREATE FUNCTION usp_ORD650_Process_sp(ip_trs_job_id bigint, ip_called_from citext, ip_user citext, ip_run_mode citext, ip_org_id citext, ip_org_unit_id citext,
  ip_order_no_to_renew citext, ip_order_line_no_to_renew integer, ip_parent_product citext, ip_product_code citext, ip_end_date_from timestamp,
  ip_end_date_to timestamp, ip_market_code citext, ip_order_method_code citext, ip_cc_on_file citext, ip_renew_proforma_orders citext,
  ip_create_invoiced_order citext, ip_activate_complementary_orders citext, ip_use_rate_structure_default citext, ip_renew_by_billto citext,
  ip_refresh_ziplink citext, ip_add_donation_line citext, ip_Copy_Ship_Via_From_Order_Line citext, ip_donation_parent_product citext,
  ip_donation_parent_code citext, ip_donation_rate_structure citext, ip_donation_rate_code citext, ip_donation_override_amount numeric,
  ip_renew_expired_cc_info citext, ip_filter_criteria citext, ip_invoice_on_start_date citext, ip_batch_id citext, ip_POS_BATCH citext,
  ip_TransferRenewalOrderNumber citext, ip_Retain_Order_Payment_Schedule citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext)
LANGUAGE plpgsql AS $$
DECLARE
  new_no citext; n integer; cols text;
BEGIN
  EXECUTE format('CREATE TEMP TABLE ord650_lines ON COMMIT DROP AS SELECT ORDER_DETAIL.* FROM order_detail ORDER_DETAIL
    WHERE ORDER_DETAIL.org_id = $1 AND ORDER_DETAIL.org_unit_id = $2 AND ORDER_DETAIL.line_status_code = ''A''
      AND ORDER_DETAIL.cycle_end_date BETWEEN $3 AND $4 AND (%s)', COALESCE(NULLIF(ip_filter_criteria, ''), '1=1'))
    USING ip_org_id, ip_org_unit_id, ip_end_date_from, ip_end_date_to;
  SELECT count(*) INTO n FROM ord650_lines;
  IF n = 0 THEN
    DROP TABLE ord650_lines;
    op_ErrorNo := 1; op_ErrorMessage := 'No order line to renew.';
    RETURN;
  END IF;
  new_no := COALESCE(NULLIF(NULLIF(ip_TransferRenewalOrderNumber, ''), '0'), (SELECT NewId FROM GetNextID('ORDER_MASTER', 'ORDER_NO', ip_user))::text);
  SELECT string_agg(quote_ident(column_name), ', ' ORDER BY ordinal_position) INTO cols FROM information_schema.columns
  WHERE table_schema = current_schema() AND table_name = 'order_master' AND is_generated = 'NEVER';
  EXECUTE format('CREATE TEMP TABLE ord650_master ON COMMIT DROP AS SELECT %s FROM order_master WHERE order_no = $1', cols) USING ip_order_no_to_renew;
  UPDATE ord650_master SET order_no = new_no, order_date = CURRENT_DATE, order_status_code = 'A', order_status_date = LOCALTIMESTAMP,
    original_order_no = ip_order_no_to_renew, order_method_code = COALESCE(ip_order_method_code, order_method_code),
    market_code = COALESCE(ip_market_code, market_code), batch = NULLIF(ip_batch_id, ''), addoper = ip_user, adddate = LOCALTIMESTAMP,
    modoper = NULL, moddate = NULL, concurrency_id = 0;
  EXECUTE format('INSERT INTO order_master (%s) SELECT %s FROM ord650_master', cols, cols);
  UPDATE ord650_lines SET order_no = new_no, order_date = CURRENT_DATE, line_status_date = LOCALTIMESTAMP, fulfill_status_code = 'N',
    cycle_begin_date = cycle_end_date + interval '1 day', cycle_end_date = cycle_end_date + (cycle_end_date - cycle_begin_date) + interval '1 day',
    invoice_no = NULL, invoice_date = NULL, addoper = ip_user, adddate = LOCALTIMESTAMP, modoper = NULL, moddate = NULL, concurrency_id = 0;
  SELECT string_agg(quote_ident(column_name), ', ' ORDER BY ordinal_position) INTO cols FROM information_schema.columns
  WHERE table_schema = current_schema() AND table_name = 'order_detail' AND is_generated = 'NEVER';
  EXECUTE format('INSERT INTO order_detail (%s) SELECT %s FROM ord650_lines', cols, cols);
  DROP TABLE ord650_lines; DROP TABLE ord650_master;
  op_ErrorNo := 0; op_ErrorMessage := new_no;
END $$;

-- A shipping run (ShippingMaintenanceOrders, INV620): the active, unshipped lines (fulfil status
-- N or L) of the organization unit that the caller's filter (on inv620_vw) selects are recorded for the job with
-- their ship-to address status (an address that is not GOOD is an error record) under a new
-- shipping process; in PROD mode a packing slip puts the good ones on the slip (L), finalizing
-- ships them (A, with ship and fulfil dates). The fourth output is the shipping process id.
CREATE FUNCTION INV620_SP(pn_Trs_Job_ID bigint, pv_Run_Mode citext, pv_Org_ID citext, pv_Org_Unit_ID citext, pc_PickList_Flag citext, pc_PackSlip_Flag citext,
  pc_FinalizeShipping_Flag citext, pd_Process_Date timestamp, pv_Additional_Filter citext, pv_FulFillStatus citext,
  OUT pn_Error_Code integer, OUT pv_Error_Msg citext, OUT pv_Log_Msg citext, OUT pn_Shipping_Process_ID bigint)
LANGUAGE plpgsql AS $$
DECLARE
  n integer;
BEGIN
  SELECT NewId INTO pn_Shipping_Process_ID FROM GetNextID('INV620', 'SHIPPING_PROCESS_ID', 'INV620');
  EXECUTE format('INSERT INTO inv620_processed (trs_job_id, order_no, order_line_no, address_status_code, error_record)
    SELECT $1, ORDER_DETAIL.order_no, ORDER_DETAIL.order_line_no, COALESCE(a.address_status_code, ''GOOD''),
      CASE WHEN COALESCE(a.address_status_code, ''GOOD'') <> ''GOOD'' THEN ''Y'' ELSE ''N'' END
    FROM order_detail ORDER_DETAIL JOIN order_master ORDER_MASTER ON ORDER_MASTER.order_no = ORDER_DETAIL.order_no
    JOIN inv620_vw ON inv620_vw.order_no = ORDER_DETAIL.order_no AND inv620_vw.order_line_no = ORDER_DETAIL.order_line_no
    LEFT JOIN cus_address a ON a.cus_address_id = COALESCE(ORDER_DETAIL.ship_address_id, ORDER_MASTER.ship_address_id)
    WHERE ORDER_DETAIL.org_id = $2 AND ORDER_DETAIL.org_unit_id = $3 AND ORDER_DETAIL.line_status_code = ''A''
      AND ORDER_DETAIL.fulfill_status_code IN (''N'', ''L'') AND (%s)', COALESCE(NULLIF(pv_Additional_Filter, ''), '1=1'))
    USING pn_Trs_Job_ID, pv_Org_ID, pv_Org_Unit_ID;
  GET DIAGNOSTICS n = ROW_COUNT;
  IF pv_Run_Mode = 'PROD' AND (pc_PackSlip_Flag = 'Y' OR pc_FinalizeShipping_Flag = 'Y') THEN
    UPDATE order_detail d SET shipping_process_id = pn_Shipping_Process_ID, modoper = 'INV620', moddate = LOCALTIMESTAMP,
      fulfill_status_code = CASE WHEN pc_FinalizeShipping_Flag = 'Y' THEN 'A' ELSE 'L' END,
      ship_date = CASE WHEN pc_FinalizeShipping_Flag = 'Y' THEN pd_Process_Date ELSE d.ship_date END,
      fulfill_date = CASE WHEN pc_FinalizeShipping_Flag = 'Y' THEN pd_Process_Date ELSE d.fulfill_date END
    FROM inv620_processed p WHERE p.trs_job_id = pn_Trs_Job_ID AND p.error_record = 'N' AND p.order_no = d.order_no AND p.order_line_no = d.order_line_no;
  END IF;
  pn_Error_Code := 0; pv_Error_Msg := ''; pv_Log_Msg := n || ' order line(s) processed';
END $$;

-- An invoice printing run (OrderMasters, ORD660): the invoiced lines of the organization unit in
-- the line statuses given (a quoted list, all when empty) that the filter selects and that were
-- not printed yet (or, to reprint, whose order falls between the order numbers given); zero or
-- non-zero balance orders as asked. In PROD mode their invoice print date is set.
CREATE FUNCTION ORD660_SP(pn_Trs_Job_ID bigint, pv_Org_ID citext, pv_Org_Unit_ID citext, pv_FORMAT citext, pv_Run_Mode citext, pv_PRN_ZERO_BALANCE_ORDER citext,
  pv_PRN_NONZERO_BALANCE_ORDER citext, pv_INCL_SCHED_PAYMENTS_IN_BAL_CAL citext, pv_REPRN_FROM_ORDERNO citext, pv_REPRN_TO_ORDERNO citext, pv_SORT citext,
  pv_Group_By citext, pn_CR_Balance numeric, pn_DR_Balance numeric, pv_Additional_Filter citext, pv_Line_Status citext,
  pv_Include_Fully_Paid_Items_Only_Flag citext, pv_Include_Bad_Address_Records_Flag citext, pv_Application citext,
  OUT pn_Err_Code integer, OUT pv_Err_Msg citext, OUT pv_Log_Msg citext)
LANGUAGE plpgsql AS $$
DECLARE
  n integer := 0;
BEGIN
  IF pv_Run_Mode = 'PROD' THEN
    EXECUTE format('UPDATE order_detail ORDER_DETAIL SET invoice_print_date = LOCALTIMESTAMP
      WHERE ORDER_DETAIL.org_id = $1 AND ORDER_DETAIL.org_unit_id = $2 AND COALESCE(ORDER_DETAIL.invoice_no, '''') <> '''' %s
        AND (CASE WHEN COALESCE($3, '''') = '''' THEN ORDER_DETAIL.invoice_print_date IS NULL ELSE ORDER_DETAIL.order_no BETWEEN $3 AND COALESCE(NULLIF($4, ''''), $3) END)
        AND (SELECT COALESCE(sum(t.actual_amount), 0) FROM far_txn t WHERE t.order_no = ORDER_DETAIL.order_no) %s AND (%s)',
      CASE WHEN COALESCE(pv_Line_Status, '') = '' THEN '' ELSE 'AND ORDER_DETAIL.line_status_code IN (' || pv_Line_Status || ')' END,
      CASE WHEN pv_PRN_ZERO_BALANCE_ORDER = 'Y' AND pv_PRN_NONZERO_BALANCE_ORDER = 'Y' THEN 'IS NOT NULL'
        WHEN pv_PRN_ZERO_BALANCE_ORDER = 'Y' THEN '= 0' ELSE '<> 0' END,
      COALESCE(NULLIF(pv_Additional_Filter, ''), '1=1'))
      USING pv_Org_ID, pv_Org_Unit_ID, pv_REPRN_FROM_ORDERNO, pv_REPRN_TO_ORDERNO;
    GET DIAGNOSTICS n = ROW_COUNT;
  END IF;
  pn_Err_Code := 0; pv_Err_Msg := ''; pv_Log_Msg := n || ' invoice line(s) printed';
END $$;

-- The rate structures a customer qualifies for on a date in the ways asked ('BILL, SHIP'; the
-- customer as both bill-to and ship-to), from udf_GetQualifiedRateStructures.
CREATE FUNCTION GetCusRateStructure(ip_org_id citext, ip_org_unit_id citext, ip_qualification_modes citext, ip_master_customer_id citext,
  ip_sub_customer_id integer, ip_effective_date timestamp, ip_member_parent_product citext, ip_member_product_code citext)
RETURNS TABLE (RATE_STRUCTURE citext) LANGUAGE sql STABLE AS $$
  SELECT DISTINCT q.rate_structure FROM udf_GetQualifiedRateStructures($1, $2, $4, $5, $4, $5, $6, $7, $8) q
  WHERE q.qualification_mode::text = ANY (string_to_array(upper(replace($3, ' ', '')), ','))
$$;

-- The member directory's search (MembershipDirSetup's SearchSpName): the customers listed in the
-- directory (INCLUDE_IN_DIRECTORY_FLAG Y; of the organization unit when they name one), with
-- their primary address, whose names, company, city, state, postal code and country begin as
-- given and whose name, company or city holds the search text, within the search distance
-- (miles) of the point when one is given; by name, the first max count of them, the page from
-- the start index (0 the first). With schema_only 1 a row for each output column instead: the
-- table name in the first column, the column's name in the second (the caller reads them by
-- position).
CREATE FUNCTION usp_MemberDirectory_Search(ip_org_id citext DEFAULT NULL, ip_org_unit_id citext DEFAULT NULL, ip_identity_mcid citext DEFAULT NULL,
  ip_identity_scid integer DEFAULT NULL, ip_identity_ip_addr citext DEFAULT NULL, ip_start_index integer DEFAULT NULL, ip_page_size integer DEFAULT NULL,
  ip_latitude numeric DEFAULT NULL, ip_longitude numeric DEFAULT NULL, ip_search_distance numeric DEFAULT NULL, ip_search_text citext DEFAULT NULL,
  ip_max_count_to_fetch integer DEFAULT NULL, ip_first_name citext DEFAULT NULL, ip_last_name citext DEFAULT NULL, ip_company_name citext DEFAULT NULL,
  ip_city citext DEFAULT NULL, ip_state citext DEFAULT NULL, ip_postal_code citext DEFAULT NULL, ip_country_code citext DEFAULT NULL, schema_only integer DEFAULT 0)
RETURNS TABLE (MASTER_CUSTOMER_ID citext, LABEL_NAME citext, SUB_CUSTOMER_ID integer, FIRST_NAME citext, LAST_NAME citext, COMPANY_NAME citext,
  CITY citext, STATE citext, POSTAL_CODE citext, COUNTRY_CODE citext, PRIMARY_EMAIL_ADDRESS citext) LANGUAGE plpgsql STABLE AS $$
BEGIN
  IF schema_only = 1 THEN
    FOREACH LABEL_NAME IN ARRAY ARRAY['MASTER_CUSTOMER_ID', 'LABEL_NAME', 'SUB_CUSTOMER_ID', 'FIRST_NAME', 'LAST_NAME', 'COMPANY_NAME', 'CITY', 'STATE',
      'POSTAL_CODE', 'COUNTRY_CODE', 'PRIMARY_EMAIL_ADDRESS'] LOOP
      MASTER_CUSTOMER_ID := 'SEARCH_RESULT';
      RETURN NEXT;
    END LOOP;
    RETURN;
  END IF;
  RETURN QUERY SELECT r.* FROM (
    SELECT c.master_customer_id, c.label_name, c.sub_customer_id, c.first_name, c.last_name, d.company_name, a.city, a.state, a.postal_code,
      a.country_code, c.primary_email_address
    FROM customer c
      LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
      LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
    WHERE c.include_in_directory_flag = 'Y' AND (c.org_id IS NULL OR c.org_id = COALESCE(ip_org_id, c.org_id))
      AND (c.org_unit_id IS NULL OR c.org_unit_id = COALESCE(ip_org_unit_id, c.org_unit_id))
      AND (COALESCE(ip_search_text, '') = '' OR c.label_name LIKE '%' || ip_search_text || '%' OR d.company_name LIKE '%' || ip_search_text || '%'
        OR a.city LIKE '%' || ip_search_text || '%')
      AND (COALESCE(ip_first_name, '') = '' OR c.first_name LIKE ip_first_name || '%')
      AND (COALESCE(ip_last_name, '') = '' OR c.last_name LIKE ip_last_name || '%')
      AND (COALESCE(ip_company_name, '') = '' OR d.company_name LIKE ip_company_name || '%')
      AND (COALESCE(ip_city, '') = '' OR a.city LIKE ip_city || '%')
      AND (COALESCE(ip_state, '') = '' OR a.state = ip_state)
      AND (COALESCE(ip_postal_code, '') = '' OR a.postal_code LIKE ip_postal_code || '%')
      AND (COALESCE(ip_country_code, '') = '' OR a.country_code = ip_country_code)
      AND (ip_search_distance IS NULL OR ip_latitude IS NULL OR ip_longitude IS NULL
        OR 3959 * acos(least(1, cos(radians(ip_latitude)) * cos(radians(a.latitude)) * cos(radians(a.longitude - ip_longitude))
          + sin(radians(ip_latitude)) * sin(radians(a.latitude)))) <= ip_search_distance)
    ORDER BY c.last_name, c.first_name, c.label_name, c.master_customer_id, c.sub_customer_id
    LIMIT ip_max_count_to_fetch) r
  ORDER BY r.last_name, r.first_name, r.label_name, r.master_customer_id, r.sub_customer_id
  OFFSET COALESCE(ip_start_index, 0) LIMIT ip_page_size;
END $$;

-- The member directory's detail (MembershipDirSetup's DetailSpName): a directory customer's
-- name, job title, company, primary address, phone, email and web address, one section
-- (MEMBER); with schema_only 1 a row for each column instead, as the search gives them.
CREATE FUNCTION usp_MemberDirectory_Detail_Search(ip_org_id citext DEFAULT NULL, ip_org_unit_id citext DEFAULT NULL, ip_master_customer_id citext DEFAULT NULL,
  ip_sub_customer_id integer DEFAULT NULL, schema_only integer DEFAULT 0)
RETURNS TABLE (LABEL_NAME citext, FIRST_NAME citext, LAST_NAME citext, JOB_TITLE citext, COMPANY_NAME citext, ADDRESS_1 citext, ADDRESS_2 citext,
  CITY citext, STATE citext, POSTAL_CODE citext, COUNTRY_CODE citext, PRIMARY_PHONE citext, PRIMARY_EMAIL_ADDRESS citext, PRIMARY_URL citext)
LANGUAGE plpgsql STABLE AS $$
BEGIN
  IF schema_only = 1 THEN
    FOREACH FIRST_NAME IN ARRAY ARRAY['LABEL_NAME', 'FIRST_NAME', 'LAST_NAME', 'JOB_TITLE', 'COMPANY_NAME', 'ADDRESS_1', 'ADDRESS_2', 'CITY', 'STATE',
      'POSTAL_CODE', 'COUNTRY_CODE', 'PRIMARY_PHONE', 'PRIMARY_EMAIL_ADDRESS', 'PRIMARY_URL'] LOOP
      LABEL_NAME := 'MEMBER';
      RETURN NEXT;
    END LOOP;
    RETURN;
  END IF;
  RETURN QUERY SELECT c.label_name, c.first_name, c.last_name, c.primary_job_title, d.company_name, a.address_1, a.address_2, a.city, a.state,
    a.postal_code, a.country_code, c.primary_phone, c.primary_email_address, c.primary_url
  FROM customer c
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE c.master_customer_id = ip_master_customer_id AND c.sub_customer_id = COALESCE(ip_sub_customer_id, 0) AND c.include_in_directory_flag = 'Y'
    AND (c.org_id IS NULL OR c.org_id = COALESCE(ip_org_id, c.org_id)) AND (c.org_unit_id IS NULL OR c.org_unit_id = COALESCE(ip_org_unit_id, c.org_unit_id));
END $$;

-- Setup, security and the program areas.

-- The members of an active group that grants an administrative access point or application lose
-- their stored encrypted password (administrators' passwords are kept only by the password
-- server); gives the number of members changed.
CREATE FUNCTION usp_UpdateAdminGroupUsers(ip_group_id citext, ip_org_id citext, ip_org_unit_id citext) RETURNS integer LANGUAGE plpgsql AS $$
DECLARE changed integer;
BEGIN
  UPDATE psm_user_password p SET encrypted_password = NULL
  FROM psm_group_member gm JOIN psm_group g ON g.group_id = gm.group_id AND g.org_id = gm.org_id AND g.org_unit_id = gm.org_unit_id AND g.active_flag = 'Y'
  WHERE p.user_id = gm.user_id AND gm.group_id = ip_group_id AND gm.org_id = ip_org_id AND gm.org_unit_id = ip_org_unit_id
    AND p.encrypted_password IS NOT NULL
    AND (EXISTS (SELECT 1 FROM psm_accesspoint_permission ap JOIN psm_accesspoint a ON a.accesspoint_code = ap.accesspoint_code AND a.administrative_flag = 'Y'
                 WHERE ap.group_id = g.group_id AND ap.org_id = g.org_id AND ap.org_unit_id = g.org_unit_id)
      OR EXISTS (SELECT 1 FROM psm_application_permission pp JOIN psm_application a ON a.application = pp.application AND a.administrative_flag = 'Y'
                 WHERE pp.group_id = g.group_id AND pp.org_id = g.org_id AND pp.org_unit_id = g.org_unit_id));
  GET DIAGNOSTICS changed = ROW_COUNT;
  RETURN changed;
END $$;

-- The rows of an XML list the security screens send (elements without a root, one per row), as
-- the row's element node; its attributes are read with XMLTABLE, which gives them unescaped.
CREATE FUNCTION psm_xml_rows(ip_xml text, ip_element text) RETURNS SETOF xml LANGUAGE sql IMMUTABLE AS $$
  SELECT unnest(xpath('/r/' || ip_element, xmlparse(document '<r>' || COALESCE(ip_xml, '') || '</r>')))
$$;
CREATE FUNCTION psm_xml_value(ip_row xml, ip_attribute text) RETURNS citext LANGUAGE sql IMMUTABLE AS $$
  SELECT NULLIF(v, '')::citext FROM XMLTABLE('/*' PASSING ip_row COLUMNS v text PATH '@' || ip_attribute)
$$;

-- The application permissions of a group from the APPLPERMISSION rows: a row whose ROW_STATUS
-- is D is taken away, any other is granted (once).
CREATE FUNCTION usp_SaveAssignedApplications(ip_xml text, ip_groupid citext, ip_orgid citext, ip_orgunitid citext, ip_addoper citext) RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM psm_application_permission p USING psm_xml_rows(ip_xml, 'APPLPERMISSION') x
  WHERE psm_xml_value(x, 'ROW_STATUS') = 'D' AND p.application = psm_xml_value(x, 'APPLICATION') AND p.permission_code = psm_xml_value(x, 'PERMISSION_CODE')
    AND p.group_id = ip_groupid AND p.org_id = ip_orgid AND p.org_unit_id = ip_orgunitid;
  INSERT INTO psm_application_permission (application, permission_code, group_id, org_id, org_unit_id, addoper)
  SELECT psm_xml_value(x, 'APPLICATION'), psm_xml_value(x, 'PERMISSION_CODE'), ip_groupid, ip_orgid, ip_orgunitid, ip_addoper
  FROM psm_xml_rows(ip_xml, 'APPLPERMISSION') x WHERE psm_xml_value(x, 'ROW_STATUS') IS DISTINCT FROM 'D'
  ON CONFLICT DO NOTHING;
  RETURN 0;
END $$;

-- The same for rows naming their group, organization and unit (an application's permissions
-- given to several groups).
CREATE FUNCTION usp_SaveApplicationPermissions(ip_xml text) RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM psm_application_permission p USING psm_xml_rows(ip_xml, 'APPLPERMISSION') x
  WHERE psm_xml_value(x, 'ROW_STATUS') = 'D' AND p.application = psm_xml_value(x, 'APPLICATION') AND p.permission_code = psm_xml_value(x, 'PERMISSION_CODE')
    AND p.group_id = psm_xml_value(x, 'GROUP_ID') AND p.org_id = psm_xml_value(x, 'ORG_ID') AND p.org_unit_id = psm_xml_value(x, 'ORG_UNIT_ID');
  INSERT INTO psm_application_permission (application, permission_code, group_id, org_id, org_unit_id, addoper)
  SELECT psm_xml_value(x, 'APPLICATION'), psm_xml_value(x, 'PERMISSION_CODE'), psm_xml_value(x, 'GROUP_ID'), psm_xml_value(x, 'ORG_ID'),
    psm_xml_value(x, 'ORG_UNIT_ID'), psm_xml_value(x, 'ADDOPER')
  FROM psm_xml_rows(ip_xml, 'APPLPERMISSION') x WHERE psm_xml_value(x, 'ROW_STATUS') IS DISTINCT FROM 'D'
  ON CONFLICT DO NOTHING;
  RETURN 0;
END $$;

-- The organization units a user belongs to from the ORGDATA rows (D taken away, others given);
-- the default unit given is the user's only default.
CREATE FUNCTION usp_SaveAssignedOrganizations(ip_xml text, ip_userid citext, ip_addopr citext, ip_default_org_id citext, ip_default_org_unit_id citext) RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM psm_orgunit_member m USING psm_xml_rows(ip_xml, 'ORGDATA') x
  WHERE psm_xml_value(x, 'ROW_STATUS') = 'D' AND m.user_id = ip_userid AND m.org_id = psm_xml_value(x, 'ORG_ID') AND m.org_unit_id = psm_xml_value(x, 'ORG_UNIT_ID');
  INSERT INTO psm_orgunit_member (user_id, org_id, org_unit_id, default_flag, addoper)
  SELECT ip_userid, psm_xml_value(x, 'ORG_ID'), psm_xml_value(x, 'ORG_UNIT_ID'), 'N', ip_addopr
  FROM psm_xml_rows(ip_xml, 'ORGDATA') x WHERE psm_xml_value(x, 'ROW_STATUS') IS DISTINCT FROM 'D'
  ON CONFLICT DO NOTHING;
  IF COALESCE(ip_default_org_id, '') <> '' THEN
    UPDATE psm_orgunit_member SET default_flag = CASE WHEN org_id = ip_default_org_id AND org_unit_id = ip_default_org_unit_id THEN 'Y' ELSE 'N' END,
      modoper = ip_addopr, moddate = LOCALTIMESTAMP
    WHERE user_id = ip_userid;
  END IF;
  RETURN 0;
END $$;

-- The security groups a user is a member of from the SECGROUP rows (D taken away, others given).
CREATE FUNCTION usp_SaveAssignedSecurityGroups(ip_xml text, ip_userid citext, ip_addopr citext) RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM psm_group_member m USING psm_xml_rows(ip_xml, 'SECGROUP') x
  WHERE psm_xml_value(x, 'ROW_STATUS') = 'D' AND m.user_id = ip_userid AND m.group_id = psm_xml_value(x, 'GROUP_ID')
    AND m.org_id = psm_xml_value(x, 'ORG_ID') AND m.org_unit_id = psm_xml_value(x, 'ORG_UNIT_ID');
  INSERT INTO psm_group_member (group_id, user_id, org_id, org_unit_id, addoper)
  SELECT psm_xml_value(x, 'GROUP_ID'), ip_userid, psm_xml_value(x, 'ORG_ID'), psm_xml_value(x, 'ORG_UNIT_ID'), ip_addopr
  FROM psm_xml_rows(ip_xml, 'SECGROUP') x WHERE psm_xml_value(x, 'ROW_STATUS') IS DISTINCT FROM 'D'
  ON CONFLICT DO NOTHING;
  RETURN 0;
END $$;

-- The personas of a user from the PERSONA rows (D taken away, others given or their default
-- flag set).
CREATE FUNCTION usp_SaveAssignedPersonas(ip_xml text, ip_userid citext, ip_addopr citext) RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM psm_persona_member m USING psm_xml_rows(ip_xml, 'PERSONA') x
  WHERE psm_xml_value(x, 'ROW_STATUS') = 'D' AND m.user_id = ip_userid AND m.persona_code = psm_xml_value(x, 'PERSONA_CODE')
    AND m.org_id = psm_xml_value(x, 'ORG_ID') AND m.org_unit_id = psm_xml_value(x, 'ORG_UNIT_ID');
  INSERT INTO psm_persona_member (persona_code, user_id, org_id, org_unit_id, default_flag, addoper)
  SELECT psm_xml_value(x, 'PERSONA_CODE'), ip_userid, psm_xml_value(x, 'ORG_ID'), psm_xml_value(x, 'ORG_UNIT_ID'), COALESCE(psm_xml_value(x, 'DEFAULT_FLAG'), 'N'), ip_addopr
  FROM psm_xml_rows(ip_xml, 'PERSONA') x WHERE psm_xml_value(x, 'ROW_STATUS') IS DISTINCT FROM 'D'
  ON CONFLICT (persona_code, user_id, org_id, org_unit_id) DO UPDATE SET default_flag = EXCLUDED.default_flag, modoper = ip_addopr, moddate = LOCALTIMESTAMP;
  RETURN 0;
END $$;

-- Copies the security setup of one organization unit into another, part by part as the flags
-- (Y) say: groups, their members, application and access point permissions, personas, their
-- members and menus. Without merging, the target's groups (or personas) and what hangs on them
-- are replaced; with it, the target keeps its rows and gains those it lacks.
CREATE FUNCTION usp_ImportSecuritySetup(ip_source_org_id citext, ip_source_org_unit_id citext, ip_target_org_id citext, ip_target_org_unit_id citext,
  ip_group_flag citext, ip_group_member_flag citext, ip_application_permission_flag citext, ip_accesspoint_permission_flag citext, ip_mergegroup_flag citext,
  ip_persona_flag citext, ip_persona_member_flag citext, ip_persona_menu_flag citext, ip_mergepersona_flag citext) RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  IF ip_source_org_id = ip_target_org_id AND ip_source_org_unit_id = ip_target_org_unit_id THEN
    RAISE EXCEPTION 'The source and the target organization unit are the same.';
  END IF;
  IF ip_group_flag = 'Y' THEN
    IF ip_mergegroup_flag <> 'Y' THEN
      DELETE FROM psm_accesspoint_permission WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
      DELETE FROM psm_application_permission WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
      DELETE FROM psm_group_member WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
      DELETE FROM psm_group WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
    END IF;
    INSERT INTO psm_group (group_id, group_name, group_description, active_flag, use_app_designer_flag, use_db_designer_flag, publish_screens_flag,
      use_debug_tools_flag, use_style_designer_flag, use_web_designer_flag, use_unified_search_flag, use_wsd_flag, publish_webservice_flag, org_id, org_unit_id, addoper)
    SELECT group_id, group_name, group_description, active_flag, use_app_designer_flag, use_db_designer_flag, publish_screens_flag,
      use_debug_tools_flag, use_style_designer_flag, use_web_designer_flag, use_unified_search_flag, use_wsd_flag, publish_webservice_flag, ip_target_org_id, ip_target_org_unit_id, addoper
    FROM psm_group WHERE org_id = ip_source_org_id AND org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  IF ip_group_member_flag = 'Y' THEN
    INSERT INTO psm_group_member (group_id, user_id, org_id, org_unit_id, addoper)
    SELECT m.group_id, m.user_id, ip_target_org_id, ip_target_org_unit_id, m.addoper FROM psm_group_member m
    JOIN psm_group g ON g.group_id = m.group_id AND g.org_id = ip_target_org_id AND g.org_unit_id = ip_target_org_unit_id
    WHERE m.org_id = ip_source_org_id AND m.org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  IF ip_application_permission_flag = 'Y' THEN
    INSERT INTO psm_application_permission (application, permission_code, group_id, org_id, org_unit_id, addoper)
    SELECT p.application, p.permission_code, p.group_id, ip_target_org_id, ip_target_org_unit_id, p.addoper FROM psm_application_permission p
    JOIN psm_group g ON g.group_id = p.group_id AND g.org_id = ip_target_org_id AND g.org_unit_id = ip_target_org_unit_id
    WHERE p.org_id = ip_source_org_id AND p.org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  IF ip_accesspoint_permission_flag = 'Y' THEN
    INSERT INTO psm_accesspoint_permission (group_id, accesspoint_code, org_id, org_unit_id, addoper)
    SELECT p.group_id, p.accesspoint_code, ip_target_org_id, ip_target_org_unit_id, p.addoper FROM psm_accesspoint_permission p
    JOIN psm_group g ON g.group_id = p.group_id AND g.org_id = ip_target_org_id AND g.org_unit_id = ip_target_org_unit_id
    WHERE p.org_id = ip_source_org_id AND p.org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  IF ip_persona_flag = 'Y' THEN
    IF ip_mergepersona_flag <> 'Y' THEN
      DELETE FROM psm_persona_menu WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
      DELETE FROM psm_persona_member WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
      DELETE FROM psm_persona WHERE org_id = ip_target_org_id AND org_unit_id = ip_target_org_unit_id;
    END IF;
    INSERT INTO psm_persona (persona_code, persona_descr, active_flag, dashboard_url, suppress_task_flag, use_simple_cuscentral_flag, home_page_type, home_page, org_id, org_unit_id, addoper)
    SELECT persona_code, persona_descr, active_flag, dashboard_url, suppress_task_flag, use_simple_cuscentral_flag, home_page_type, home_page, ip_target_org_id, ip_target_org_unit_id, addoper
    FROM psm_persona WHERE org_id = ip_source_org_id AND org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  IF ip_persona_member_flag = 'Y' THEN
    INSERT INTO psm_persona_member (persona_code, user_id, org_id, org_unit_id, default_flag, addoper)
    SELECT m.persona_code, m.user_id, ip_target_org_id, ip_target_org_unit_id, m.default_flag, m.addoper FROM psm_persona_member m
    JOIN psm_persona p ON p.persona_code = m.persona_code AND p.org_id = ip_target_org_id AND p.org_unit_id = ip_target_org_unit_id
    WHERE m.org_id = ip_source_org_id AND m.org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  IF ip_persona_menu_flag = 'Y' THEN
    INSERT INTO psm_persona_menu (persona_code, menu_id, parent_menu_id, active_flag, display_order, menu_caption, image_name, command, accesspoint_code, tooltip_text, org_id, org_unit_id, addoper)
    SELECT m.persona_code, m.menu_id, m.parent_menu_id, m.active_flag, m.display_order, m.menu_caption, m.image_name, m.command, m.accesspoint_code, m.tooltip_text,
      ip_target_org_id, ip_target_org_unit_id, m.addoper FROM psm_persona_menu m
    JOIN psm_persona p ON p.persona_code = m.persona_code AND p.org_id = ip_target_org_id AND p.org_unit_id = ip_target_org_unit_id
    WHERE m.org_id = ip_source_org_id AND m.org_unit_id = ip_source_org_unit_id
    ON CONFLICT DO NOTHING;
  END IF;
  RETURN 0;
END $$;

-- Numbers the persona menus 1, 2, ... under each parent menu in their present order, and gives
-- the number of menus whose display order changed.
CREATE FUNCTION usp_UpdatePersonaMenuDisplayOrder(OUT RECORDSUPDATED integer) LANGUAGE plpgsql AS $$
BEGIN
  UPDATE psm_persona_menu m SET display_order = o.position
  FROM (SELECT persona_code, org_id, org_unit_id, menu_id,
          row_number() OVER (PARTITION BY persona_code, org_id, org_unit_id, parent_menu_id ORDER BY display_order NULLS LAST, menu_id)::integer AS position
        FROM psm_persona_menu) o
  WHERE m.persona_code = o.persona_code AND m.org_id = o.org_id AND m.org_unit_id = o.org_unit_id AND m.menu_id = o.menu_id
    AND m.display_order IS DISTINCT FROM o.position;
  GET DIAGNOSTICS RECORDSUPDATED = ROW_COUNT;
END $$;

-- Brings the columns kept for a metadata view in step with the view in the database: columns
-- the view gained are added (after the others), those it lost are dropped.
CREATE FUNCTION usp_Synchronize_App_Meta_View_Column(ip_application citext, ip_viewname citext, ip_user citext, OUT op_ErrorMessage citext, OUT op_ErrorNo integer)
LANGUAGE plpgsql AS $$
BEGIN
  op_ErrorNo := 0;
  IF NOT EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = 'public' AND table_name::text = lower(ip_viewname::text)) THEN
    op_ErrorNo := 1;
    op_ErrorMessage := 'View ' || ip_viewname || ' does not exist.';
    RETURN;
  END IF;
  DELETE FROM app_meta_view_column c WHERE c.application = ip_application AND c.view_name = ip_viewname
    AND NOT EXISTS (SELECT 1 FROM information_schema.columns s WHERE s.table_schema = 'public' AND s.table_name::text = lower(ip_viewname::text) AND s.column_name::text = lower(c.column_key::text));
  INSERT INTO app_meta_view_column (application, view_name, column_key, column_name, display_order, addoper)
  SELECT ip_application, ip_viewname, upper(s.column_name::text), upper(s.column_name::text),
    (SELECT COALESCE(MAX(display_order), 0) FROM app_meta_view_column WHERE application = ip_application AND view_name = ip_viewname) + row_number() OVER (ORDER BY s.ordinal_position), ip_user
  FROM information_schema.columns s
  WHERE s.table_schema = 'public' AND s.table_name::text = lower(ip_viewname::text)
    AND NOT EXISTS (SELECT 1 FROM app_meta_view_column c WHERE c.application = ip_application AND c.view_name = ip_viewname AND c.column_key = upper(s.column_name::text)::citext);
END $$;

-- The giving of donors in an organization unit from their fundraising credits (cr), narrowed by
-- the caller's filter on them and to one customer or household: in all, this year, the first,
-- last and largest gift, and the open balance of pledges; per donor with the customer's name
-- when asked to add customer information.
CREATE FUNCTION usp_ComputeFundGivingAnalysis(pi_org_id citext, pi_org_unit_id citext, pi_add_customer_info citext, pi_filter text, pi_caller citext DEFAULT NULL,
  pi_customer_id citext DEFAULT NULL, pi_sub_id integer DEFAULT NULL, pi_household_id citext DEFAULT NULL)
RETURNS TABLE (master_customer_id citext, sub_customer_id integer, label_name citext, total_to_date_amount numeric, year_to_date_amount numeric,
  first_order_date timestamp, first_base_total_amount numeric, last_order_date timestamp, last_base_total_amount numeric, last_donation_gift_name citext,
  largest_order_date timestamp, largest_base_total_amount numeric, pledge_balance numeric) LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE format($q$
    WITH cr AS (SELECT cr.* FROM fnd_credit cr
      WHERE cr.org_id = $1 AND cr.org_unit_id = $2 AND (%s)
        AND ($3 IS NULL OR (cr.master_customer_id = $3 AND cr.sub_customer_id = COALESCE($4, 0)))
        AND ($5 IS NULL OR EXISTS (SELECT 1 FROM cus_household h WHERE h.cus_household_id = $5 AND h.master_customer_id = cr.master_customer_id AND h.sub_customer_id = cr.sub_customer_id))),
    donor AS (SELECT CASE WHEN $6 = 'y' THEN cr.master_customer_id END AS m, CASE WHEN $6 = 'y' THEN cr.sub_customer_id END AS s, cr.* FROM cr)
    SELECT d.m, d.s, MAX(c.label_name), SUM(d.credit_amount), SUM(CASE WHEN date_part('year', d.txn_date) = date_part('year', LOCALTIMESTAMP) THEN d.credit_amount ELSE 0 END),
      MIN(d.txn_date), (array_agg(d.credit_amount ORDER BY d.txn_date))[1], MAX(d.txn_date), (array_agg(d.credit_amount ORDER BY d.txn_date DESC))[1],
      (array_agg(d.description ORDER BY d.txn_date DESC))[1], (array_agg(d.txn_date ORDER BY d.credit_amount DESC, d.txn_date DESC))[1], MAX(d.credit_amount),
      COALESCE((SELECT SUM(t.actual_amount) FROM far_txn t JOIN order_detail od ON od.order_no = t.order_no AND od.order_line_no = t.order_line_no AND od.product_type_code = 'PLEDGE'
        WHERE (t.order_no, t.order_line_no) IN (SELECT p.order_no, p.order_line_no FROM donor p WHERE p.m IS NOT DISTINCT FROM d.m AND p.s IS NOT DISTINCT FROM d.s)), 0)
    FROM donor d LEFT JOIN customer c ON c.master_customer_id = d.m AND c.sub_customer_id = d.s
    GROUP BY d.m, d.s$q$, COALESCE(NULLIF(trim(pi_filter), ''), '1=1'))
  USING pi_org_id, pi_org_unit_id, pi_customer_id, pi_sub_id, pi_household_id, lower(pi_add_customer_info);
END $$;

-- The giving of donors by year (Totals By Year) or by product (Amounts By Product).
CREATE FUNCTION usp_ComputeFundGivingAnalysisWithType(pi_org_id citext, pi_org_unit_id citext, pi_analysis_type citext, pi_filter text,
  pi_customer_id citext DEFAULT NULL, pi_sub_id integer DEFAULT NULL)
RETURNS TABLE (analysis_key citext, total_amount numeric, gift_count bigint) LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE format($q$
    SELECT (CASE WHEN $3 = 'totals by year' THEN date_part('year', cr.txn_date)::text ELSE cr.product_code::text END)::citext, SUM(cr.credit_amount), COUNT(*)
    FROM fnd_credit cr
    WHERE cr.org_id = $1 AND cr.org_unit_id = $2 AND (%s) AND ($4 IS NULL OR (cr.master_customer_id = $4 AND cr.sub_customer_id = COALESCE($5, 0)))
    GROUP BY 1 ORDER BY 1$q$, COALESCE(NULLIF(trim(pi_filter), ''), '1=1'))
  USING pi_org_id, pi_org_unit_id, lower(trim(pi_analysis_type)), pi_customer_id, pi_sub_id;
END $$;

-- Copies the meeting badge configurations of one organization unit, with their lines, to a new
-- one that has none yet, under new numbers.
CREATE FUNCTION usp_COPY_DEFAULT_MTG_BADGE_CONFIG_TO_NEW_ORG(ORIG_ORG_ID citext, ORIG_ORG_UNIT_ID citext, NEW_ORG_ID citext, NEW_ORG_UNIT_ID citext, ADDOPER citext)
RETURNS integer LANGUAGE plpgsql AS $$
#variable_conflict use_variable
DECLARE m mtg_badge_config_master; new_id bigint; copied integer := 0;
BEGIN
  IF EXISTS (SELECT 1 FROM mtg_badge_config_master b WHERE b.org_id = NEW_ORG_ID AND b.org_unit_id = NEW_ORG_UNIT_ID) THEN
    RETURN 0;
  END IF;
  FOR m IN SELECT * FROM mtg_badge_config_master b WHERE b.org_id = ORIG_ORG_ID AND b.org_unit_id = ORIG_ORG_UNIT_ID LOOP
    new_id := (SELECT NewId FROM GetNextID('MTG_BADGE_CONFIG_MASTER', 'MTG_BADGE_CONFIG_MASTER_ID', ADDOPER));
    m.mtg_badge_config_master_id := new_id; m.org_id := NEW_ORG_ID; m.org_unit_id := NEW_ORG_UNIT_ID;
    m.addoper := ADDOPER; m.adddate := LOCALTIMESTAMP; m.modoper := NULL; m.moddate := NULL; m.concurrency_id := 0;
    INSERT INTO mtg_badge_config_master SELECT m.*;
    INSERT INTO mtg_badge_config_detail (mtg_badge_config_detail_id, mtg_badge_config_master_id, delimiter, required_flag, display_on_web_flag,
      display_for_international_only_flag, bold_flag, italics_flag, field_caption_on_screen, badge_field_code, line_number_code, position_code, font_size_code, font_type_code, addoper)
    SELECT (SELECT NewId FROM GetNextID('MTG_BADGE_CONFIG_DETAIL', 'MTG_BADGE_CONFIG_DETAIL_ID', ADDOPER) WHERE d.mtg_badge_config_detail_id IS NOT NULL), new_id, d.delimiter, d.required_flag,
      d.display_on_web_flag, d.display_for_international_only_flag, d.bold_flag, d.italics_flag, d.field_caption_on_screen, d.badge_field_code, d.line_number_code,
      d.position_code, d.font_size_code, d.font_type_code, ADDOPER
    FROM mtg_badge_config_detail d
    JOIN mtg_badge_config_master o ON o.mtg_badge_config_master_id = d.mtg_badge_config_master_id
    WHERE o.org_id = ORIG_ORG_ID AND o.org_unit_id = ORIG_ORG_UNIT_ID AND o.badge_configuration_code = m.badge_configuration_code;
    copied := copied + 1;
  END LOOP;
  RETURN copied;
END $$;

-- Copies the notification events of one organization unit to another, leaving those the target
-- has already (the notification service is then configured for them there).
CREATE FUNCTION usp_NTS_NOTIFICATION_COPY_NOTIFICATION_EVENTS_TO_NEW_ORG(ORIG_ORG_ID citext, ORIG_ORG_UNIT_ID citext, NEW_ORG_ID citext, NEW_ORG_UNIT_ID citext, ADDOPER citext)
RETURNS integer LANGUAGE plpgsql AS $$
#variable_conflict use_variable
DECLARE n nts_notification; copied integer := 0;
BEGIN
  FOR n IN SELECT * FROM nts_notification s WHERE s.org_id = ORIG_ORG_ID AND s.org_unit_id = ORIG_ORG_UNIT_ID LOOP
    n.org_id := NEW_ORG_ID; n.org_unit_id := NEW_ORG_UNIT_ID; n.addoper := ADDOPER; n.adddate := LOCALTIMESTAMP;
    n.modoper := NULL; n.moddate := NULL; n.concurrency_id := 0; n.lastrun := NULL; n.process_running_flag := 'N';
    INSERT INTO nts_notification SELECT n.* ON CONFLICT DO NOTHING;
    IF FOUND THEN copied := copied + 1; END IF;
  END LOOP;
  RETURN copied;
END $$;

-- An organization unit's own copy of the default report setups (with their parameters and
-- files) of an application; answers error number 0 and a message.
CREATE FUNCTION CREATE_DEFAULT_TRS_SETUPS(pstrOrgId citext, pstrOrgUnitId citext, pstrApplication citext, pstrAddOper citext, OUT po_err_num citext, OUT po_err_txt citext)
LANGUAGE plpgsql AS $$
DECLARE copied integer;
BEGIN
  INSERT INTO trs_user_setup (application, org_id, org_unit_id, setup_code, description, help_text, job_priority, link_active_flag, public_flag, purge_job_flag,
    default_flag, parent_setup_code, job_queue, printer_name, parent_application, addoper)
  SELECT b.application, pstrOrgId, pstrOrgUnitId, b.setup_code, b.description, b.help_text, b.job_priority, b.link_active_flag, b.public_flag, b.purge_job_flag,
    b.default_flag, b.parent_setup_code, b.job_queue, b.printer_name, b.parent_application, pstrAddOper
  FROM trs_user_setup_base b WHERE b.application = pstrApplication
  ON CONFLICT DO NOTHING;
  GET DIAGNOSTICS copied = ROW_COUNT;
  INSERT INTO trs_user_parameter (application, org_id, org_unit_id, setup_code, parameter_name, default_value, help_text, prompt_flag, addoper)
  SELECT b.application, pstrOrgId, pstrOrgUnitId, b.setup_code, b.parameter_name, b.default_value, b.help_text, b.prompt_flag, pstrAddOper
  FROM trs_user_parameter_base b WHERE b.application = pstrApplication
  ON CONFLICT DO NOTHING;
  INSERT INTO trs_user_file (application, org_id, org_unit_id, setup_code, file_seq, file_name, file_location, printer_name, print_flag, copies, delete_flag,
    file_type_code, print_style_code, addoper)
  SELECT b.application, pstrOrgId, pstrOrgUnitId, b.setup_code, b.file_seq, b.file_name, b.file_location, b.printer_name, b.print_flag, b.copies, b.delete_flag,
    b.file_type_code, b.print_style_code, pstrAddOper
  FROM trs_user_file_base b WHERE b.application = pstrApplication
  ON CONFLICT DO NOTHING;
  po_err_num := '0';
  po_err_txt := copied || ' report setup(s) of ' || pstrApplication || ' copied.';
END $$;

-- Deletes a user's report setup of an application in an organization unit, with its parameters
-- and files.
CREATE FUNCTION usp_DeleteTRSUserSetup(ip_TRSApplication citext, ip_TRSOrgId citext, ip_TRSOrgUnitId citext, ip_TRSSetUpCode citext,
  OUT op_RowCount integer, OUT op_Operation citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM trs_user_parameter WHERE application = ip_TRSApplication AND org_id = ip_TRSOrgId AND org_unit_id = ip_TRSOrgUnitId AND setup_code = ip_TRSSetUpCode;
  DELETE FROM trs_user_file WHERE application = ip_TRSApplication AND org_id = ip_TRSOrgId AND org_unit_id = ip_TRSOrgUnitId AND setup_code = ip_TRSSetUpCode;
  DELETE FROM trs_user_setup WHERE application = ip_TRSApplication AND org_id = ip_TRSOrgId AND org_unit_id = ip_TRSOrgUnitId AND setup_code = ip_TRSSetUpCode;
  GET DIAGNOSTICS op_RowCount = ROW_COUNT;
  op_Operation := 'DELETE';
  op_ErrorNo := 0;
END $$;

-- The date a report parameter's date mask stands for, as yyyy-mm-dd (empty for a mask it does not
-- know): TODAY, YESTERDAY, TOMORROW, FIRST_OF_MONTH, LAST_OF_MONTH, FIRST_OF_YEAR, LAST_OF_YEAR.
CREATE FUNCTION GetSelectedDate_SP(ip_mask_of_selection citext, ip_org_id citext, OUT ip_date citext) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(to_char(CASE upper($1)
    WHEN 'TODAY' THEN CURRENT_DATE
    WHEN 'YESTERDAY' THEN CURRENT_DATE - 1
    WHEN 'TOMORROW' THEN CURRENT_DATE + 1
    WHEN 'FIRST_OF_MONTH' THEN date_trunc('month', CURRENT_DATE)::date
    WHEN 'LAST_OF_MONTH' THEN (date_trunc('month', CURRENT_DATE) + interval '1 month - 1 day')::date
    WHEN 'FIRST_OF_YEAR' THEN date_trunc('year', CURRENT_DATE)::date
    WHEN 'LAST_OF_YEAR' THEN (date_trunc('year', CURRENT_DATE) + interval '1 year - 1 day')::date END, 'YYYY-MM-DD'), '')::citext
$$;

-- The date a certification's expiration option and date mask give, from a base date (the
-- completion date, or the expiration date of the certification renewed): ROLLING adds the
-- option's months; EVENYR and ODDYR add them and go on to a year of that kind; MASKED goes on to
-- the next cut-off month and day (MM/DD) after them; SPECIFICDT is the option's date; CUSTOM and
-- none give no date. The mask EOM then takes the end of that month, EOY the end of that year.
CREATE FUNCTION crt_expiration_date(ip_org_id citext, ip_org_unit_id citext, ip_cert_code citext, ip_base timestamp) RETURNS date LANGUAGE plpgsql STABLE AS $$
DECLARE c crt_certification; d date; cutoff text;
BEGIN
  SELECT * INTO c FROM crt_certification WHERE org_id = ip_org_id AND org_unit_id = ip_org_unit_id AND certification_code = ip_cert_code;
  IF NOT FOUND OR ip_base IS NULL THEN RETURN NULL; END IF;
  d := (ip_base + make_interval(months => COALESCE(c.expiration_option_months, 0)))::date;
  CASE upper(COALESCE(c.expiration_option_code, ''))
    WHEN 'ROLLING' THEN NULL;
    WHEN 'EVENYR' THEN IF date_part('year', d)::integer % 2 = 1 THEN d := (d + interval '1 year')::date; END IF;
    WHEN 'ODDYR' THEN IF date_part('year', d)::integer % 2 = 0 THEN d := (d + interval '1 year')::date; END IF;
    WHEN 'MASKED' THEN
      cutoff := lpad(regexp_replace(COALESCE(c.expiration_cutoff_month_day, ''), '\D', '', 'g'), 4, '0');
      d := make_date(date_part('year', d)::integer, substr(cutoff, 1, 2)::integer, substr(cutoff, 3, 2)::integer)
        + CASE WHEN make_date(date_part('year', d)::integer, substr(cutoff, 1, 2)::integer, substr(cutoff, 3, 2)::integer) < d THEN interval '1 year' ELSE interval '0' END;
    WHEN 'SPECIFICDT' THEN RETURN c.expiration_option_date::date;
    ELSE RETURN NULL;
  END CASE;
  RETURN CASE upper(COALESCE(c.expiration_date_mask, ''))
    WHEN 'EOM' THEN (date_trunc('month', d) + interval '1 month - 1 day')::date
    WHEN 'EOY' THEN (date_trunc('year', d) + interval '1 year - 1 day')::date
    ELSE d END;
END $$;

-- A certification's expiration date (yyyy-mm-dd, empty when its option gives none).
CREATE FUNCTION GetCrtExpDate_SP(ip_cert_code citext, ip_cert_date timestamp, ip_org_id citext, ip_org_unit_id citext,
  OUT op_exp_date citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(to_char(crt_expiration_date($3, $4, $1, NULLIF($2, '0001-01-01')), 'YYYY-MM-DD'), '')::citext, 0, NULL::citext
$$;

-- Gives a customer's certification the requirements (and their options as details) of the
-- certification that are valid on a date and that it lacks, in the status given; the number
-- added.
CREATE FUNCTION crt_add_current_requirements(ip_org_id citext, ip_org_unit_id citext, ip_cert_code citext, ip_master_customer_id citext, ip_sub_customer_id integer,
  ip_application_date timestamp, ip_registration_date timestamp, ip_status citext, ip_addoper citext, ip_as_of timestamp) RETURNS integer LANGUAGE plpgsql AS $$
DECLARE added integer;
BEGIN
  INSERT INTO crt_cus_requirement (org_id, org_unit_id, certification_code, requirement_id, master_customer_id, sub_customer_id, application_date,
    registration_date, sort_order, nth_within_option, requirement_status_code, addoper)
  SELECT r.org_id, r.org_unit_id, r.certification_code, r.requirement_id, ip_master_customer_id, ip_sub_customer_id, ip_application_date,
    ip_registration_date, r.sort_order, r.nth_within_option, ip_status, ip_addoper
  FROM crt_requirement r
  WHERE r.org_id = ip_org_id AND r.org_unit_id = ip_org_unit_id AND r.certification_code = ip_cert_code
    AND (r.valid_to_date IS NULL OR r.valid_to_date::date >= ip_as_of::date)
  ON CONFLICT DO NOTHING;
  GET DIAGNOSTICS added = ROW_COUNT;
  INSERT INTO crt_cus_requirement_detail (org_id, org_unit_id, certification_code, requirement_id, option_number, master_customer_id, sub_customer_id,
    application_date, registration_date, product_id, parent_product, product_code, subsystem, description, course_code, exam_code, program_id,
    requirement_type_code, course_type_code, ce_credit_type_code, previous_certification, completed_flag, addoper)
  SELECT d.org_id, d.org_unit_id, d.certification_code, d.requirement_id, d.option_number, ip_master_customer_id, ip_sub_customer_id,
    ip_application_date, ip_registration_date, d.product_id, d.parent_product, d.product_code, d.subsystem, d.description, d.course_code, d.exam_code, d.program_id,
    d.requirement_type_code, d.course_type_code, d.ce_credit_type_code, d.previous_certification, 'N', ip_addoper
  FROM crt_requirement_detail d
  JOIN crt_cus_requirement c ON c.org_id = d.org_id AND c.org_unit_id = d.org_unit_id AND c.certification_code = d.certification_code AND c.requirement_id = d.requirement_id
    AND c.master_customer_id = ip_master_customer_id AND c.sub_customer_id = ip_sub_customer_id AND c.application_date = ip_application_date
  WHERE d.org_id = ip_org_id AND d.org_unit_id = ip_org_unit_id AND d.certification_code = ip_cert_code
  ON CONFLICT DO NOTHING;
  RETURN added;
END $$;

-- The renewal of a customer's certification: a new PENDING certification of the same program
-- for the customer, applied for now, registered from the expiration date of the one renewed
-- (today without one), numbered anew and linked to it, with the program's current requirements.
CREATE FUNCTION CRT_Renewal_SP(ip_run_mode citext, ip_OrgID citext, ip_OrgUnitID citext, ip_CertificationCode citext, ip_MastCusID citext, ip_SubCusID integer,
  ip_RegisDate timestamp, ip_called_from citext, ip_AddOper citext, ip_OrigCertID integer, ip_batch citext, ip_batch_date timestamp, ip_AppDate timestamp,
  OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE plpgsql AS $$
DECLARE c crt_cus_certification; renewal_date timestamp := date_trunc('second', LOCALTIMESTAMP);
BEGIN
  op_ErrorNo := 0;
  SELECT * INTO c FROM crt_cus_certification WHERE org_id = ip_OrgID AND org_unit_id = ip_OrgUnitID AND certification_code = ip_CertificationCode
    AND master_customer_id = ip_MastCusID AND sub_customer_id = ip_SubCusID AND application_date = ip_AppDate;
  IF NOT FOUND THEN
    op_ErrorNo := 1;
    op_ErrorMessage := 'The certification ' || ip_CertificationCode || ' of customer ' || ip_MastCusID || '-' || ip_SubCusID || ' to renew was not found.';
    RETURN;
  END IF;
  IF EXISTS (SELECT 1 FROM crt_cus_certification WHERE orig_certification_id = c.certification_id AND c.certification_id IS NOT NULL) THEN
    op_ErrorNo := 2;
    op_ErrorMessage := 'The certification ' || ip_CertificationCode || ' of customer ' || ip_MastCusID || '-' || ip_SubCusID || ' has been renewed already.';
    RETURN;
  END IF;
  INSERT INTO crt_cus_certification (org_id, org_unit_id, certification_code, master_customer_id, sub_customer_id, application_date, registration_date,
    certification_type_code, certification_status_code, certification_status_date, adhoc_committee_flag, committee_master_cust, committee_sub_cust,
    employer_master_customer_id, employer_sub_customer_id, certification_id, orig_certification_id, addoper)
  VALUES (c.org_id, c.org_unit_id, c.certification_code, c.master_customer_id, c.sub_customer_id, renewal_date,
    COALESCE(NULLIF(ip_RegisDate, '0001-01-01'), CURRENT_DATE), c.certification_type_code, 'PENDING', renewal_date, c.adhoc_committee_flag,
    c.committee_master_cust, c.committee_sub_cust, c.employer_master_customer_id, c.employer_sub_customer_id,
    (SELECT NewId FROM GetNextID('CRT_CUS_CERTIFICATION', 'CERTIFICATION_ID', ip_AddOper)), c.certification_id, ip_AddOper);
  PERFORM crt_add_current_requirements(c.org_id, c.org_unit_id, c.certification_code, c.master_customer_id, c.sub_customer_id, renewal_date,
    COALESCE(NULLIF(ip_RegisDate, '0001-01-01'), CURRENT_DATE), 'PENDING', ip_AddOper, LOCALTIMESTAMP);
END $$;

-- Re-analyzes a customer's certification against its program: requirements it lacks are added
-- (PENDING), and requirements with a completed option are marked COMPLETED.
CREATE FUNCTION CrtReAnalyze_sp(ip_JobId bigint, ip_run_mode citext, ip_OrgID citext, ip_OrgUnitID citext, ip_MasterCustomerId citext, ip_SubCustomerId integer,
  ip_CertificationCode citext, ip_RegistrationDate timestamp, ip_CertDate timestamp, ip_extrafilter text, ip_Renewal_Mode citext, op_error integer, op_errmsg citext,
  approved_by citext, ipapplication_date timestamp, ip_called_from citext) RETURNS integer LANGUAGE plpgsql AS $$
DECLARE added integer;
BEGIN
  added := crt_add_current_requirements(ip_OrgID, ip_OrgUnitID, ip_CertificationCode, ip_MasterCustomerId, ip_SubCustomerId, ipapplication_date,
    ip_RegistrationDate, 'PENDING', ip_called_from, LOCALTIMESTAMP);
  UPDATE crt_cus_requirement r SET requirement_status_code = 'COMPLETED', requirement_satisfied_date = COALESCE(r.requirement_satisfied_date, LOCALTIMESTAMP),
    modoper = ip_called_from, moddate = LOCALTIMESTAMP
  WHERE r.org_id = ip_OrgID AND r.org_unit_id = ip_OrgUnitID AND r.certification_code = ip_CertificationCode AND r.master_customer_id = ip_MasterCustomerId
    AND r.sub_customer_id = ip_SubCustomerId AND r.application_date = ipapplication_date AND r.requirement_status_code IS DISTINCT FROM 'COMPLETED'
    AND EXISTS (SELECT 1 FROM crt_cus_requirement_detail d WHERE d.org_id = r.org_id AND d.org_unit_id = r.org_unit_id AND d.certification_code = r.certification_code
      AND d.requirement_id = r.requirement_id AND d.master_customer_id = r.master_customer_id AND d.sub_customer_id = r.sub_customer_id
      AND d.application_date = r.application_date AND d.completed_flag = 'Y');
  RETURN added;
END $$;

-- Gives a customer's certification the requirements of its program that are current on the
-- as-of date and that it lacks (PENDING).
CREATE FUNCTION CrtUpdReqtoCurrReq_SP(ip_OrgID citext, ip_OrgUnitID citext, ip_CertificationCode citext, ip_MastCusID citext, ip_SubCusID integer, ip_RegisDate timestamp,
  ip_AddOper citext, ip_AsOfDate timestamp, ip_JobId bigint, ip_Filter text, ip_Called_From citext, ip_Application_Date timestamp,
  OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE plpgsql AS $$
BEGIN
  PERFORM crt_add_current_requirements(ip_OrgID, ip_OrgUnitID, ip_CertificationCode, ip_MastCusID, ip_SubCusID, ip_Application_Date, ip_RegisDate,
    'PENDING', ip_AddOper, COALESCE(ip_AsOfDate, LOCALTIMESTAMP));
  op_ErrorNo := 0;
END $$;

-- A copy of a certification program under a new code, description, effective date and (when
-- given) specific expiration date, with its requirements, their options and prerequisites.
CREATE FUNCTION CRT_CopyCert_sp(ip_param_org_id citext, ip_param_org_unit_id citext, ip_param_orig_cert_code citext, ip_new_cert_code citext, ip_new_cert_descr citext,
  ip_new_effective_date timestamp, ip_new_exp_date timestamp DEFAULT NULL, OUT op_param_error_code integer, OUT op_param_error_text citext) LANGUAGE plpgsql AS $$
DECLARE c crt_certification;
BEGIN
  SELECT * INTO c FROM crt_certification WHERE org_id = ip_param_org_id AND org_unit_id = ip_param_org_unit_id AND certification_code = ip_param_orig_cert_code;
  IF NOT FOUND THEN
    RAISE EXCEPTION 'Certification % was not found.', ip_param_orig_cert_code;
  END IF;
  c.certification_code := ip_new_cert_code; c.description := ip_new_cert_descr; c.effective_date := ip_new_effective_date;
  c.expiration_option_date := COALESCE(ip_new_exp_date, c.expiration_option_date); c.adddate := LOCALTIMESTAMP; c.moddate := NULL; c.concurrency_id := 0;
  INSERT INTO crt_certification SELECT c.*;
  INSERT INTO crt_requirement (org_id, org_unit_id, certification_code, requirement_id, nth_within_option, description, sort_order, long_description,
    valid_from_date, valid_to_date, addoper)
  SELECT org_id, org_unit_id, ip_new_cert_code, requirement_id, nth_within_option, description, sort_order, long_description, valid_from_date, valid_to_date, addoper
  FROM crt_requirement WHERE org_id = ip_param_org_id AND org_unit_id = ip_param_org_unit_id AND certification_code = ip_param_orig_cert_code;
  INSERT INTO crt_requirement_detail (org_id, org_unit_id, certification_code, requirement_id, option_number, product_id, parent_product, product_code, subsystem,
    ce_credits, description, program_id, course_code, exam_code, comments, requirement_type_code, course_type_code, ce_credit_type_code, requirement_met_code,
    previous_certification, pass_grade_code, addoper)
  SELECT org_id, org_unit_id, ip_new_cert_code, requirement_id, option_number, product_id, parent_product, product_code, subsystem, ce_credits, description,
    program_id, course_code, exam_code, comments, requirement_type_code, course_type_code, ce_credit_type_code, requirement_met_code, previous_certification, pass_grade_code, addoper
  FROM crt_requirement_detail WHERE org_id = ip_param_org_id AND org_unit_id = ip_param_org_unit_id AND certification_code = ip_param_orig_cert_code;
  INSERT INTO crt_prerequisite (org_id, org_unit_id, certification_code, requirement_id, prerequisite_requirement_id, mnths_betwn_last_prerequisite, mnths_from_last_prerequisite, addoper)
  SELECT org_id, org_unit_id, ip_new_cert_code, requirement_id, prerequisite_requirement_id, mnths_betwn_last_prerequisite, mnths_from_last_prerequisite, addoper
  FROM crt_prerequisite WHERE org_id = ip_param_org_id AND org_unit_id = ip_param_org_unit_id AND certification_code = ip_param_orig_cert_code;
  op_param_error_code := 0;
END $$;

-- The advertising order lines (subsystem ADV) with their order's contract, agency and customers,
-- their insertion order, ad date and whether they are a master product, and what was paid on
-- them (receipts, type 1 or 3, taken off; deferred receipts, type 9), refunded, and is open in AR
-- (today), narrowed as the advertising summaries narrow them (an argument left empty narrows
-- nothing).
CREATE FUNCTION adv_order_lines(ip_start_date timestamp, ip_end_date timestamp, ip_line_status_code citext, ip_contract_id bigint,
  ip_advertiser_master_customer_id citext, ip_advertiser_sub_customer_id integer, ip_agency_master_customer_id citext, ip_agency_sub_customer_id integer,
  ip_bill_master_customer_id citext, ip_bill_sub_customer_id integer, ip_insertion_order_no citext, ip_order_no citext)
RETURNS TABLE (order_no citext, order_line_no integer, order_date timestamp, adv_contract_id bigint, insertion_order_no citext, master_product_flag citext,
  ad_date timestamp, adv_media citext, product_code citext, currency_code citext, ad_type_code citext, earned_page_pct numeric, invoice_no citext,
  order_qty bigint, actual_unit_price numeric, actual_unit_discount numeric, actual_agency_unit_discount numeric, actual_coupon_amount numeric,
  actual_extended_amount numeric, actual_adjustment numeric, actual_tax_amount numeric, actual_ship_amount numeric, actual_cancellation_amount numeric,
  actual_total_amount numeric, base_total_amount numeric, payments numeric, deferred_payments numeric, refunds numeric, invoiced_balance numeric, balance_as_of_today numeric)
LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, COALESCE(d.order_date, m.order_date), m.adv_contract_id, a.insertion_order_no, a.master_product_flag,
    COALESCE(a.ad_date, a.issue_date, d.cycle_begin_date), d.adv_media, d.product_code, COALESCE(d.currency_code, m.currency_code), a.ad_type_code, a.earned_page_pct, d.invoice_no,
    COALESCE(d.order_qty, 0), COALESCE(d.actual_unit_price, 0), COALESCE(d.actual_unit_discount, 0), COALESCE(d.actual_agency_unit_discount, 0),
    COALESCE(d.actual_coupon_amount, 0), COALESCE(d.actual_extended_amount, 0), COALESCE(d.actual_adjustment, 0), COALESCE(d.actual_tax_amount, 0),
    COALESCE(d.actual_ship_amount, 0), COALESCE(d.actual_cancellation_amount, 0), COALESCE(d.actual_total_amount, 0), COALESCE(d.base_total_amount, 0),
    COALESCE(t.payments, 0), COALESCE(t.deferred_payments, 0), COALESCE(t.refunds, 0), COALESCE(t.invoiced_balance, 0), COALESCE(t.balance_as_of_today, 0)
  FROM order_detail d
  JOIN order_master m ON m.order_no = d.order_no
  LEFT JOIN order_adv_detail a ON a.order_no = d.order_no AND a.order_line_no = d.order_line_no
  LEFT JOIN LATERAL (SELECT -SUM(f.actual_amount) FILTER (WHERE f.txn_type_code IN ('1', '3') AND f.actual_amount < 0) AS payments,
      -SUM(f.actual_amount) FILTER (WHERE f.txn_type_code = '9') AS deferred_payments,
      SUM(f.actual_amount) FILTER (WHERE f.txn_type_code IN ('1', '3') AND f.actual_amount > 0) AS refunds,
      SUM(f.actual_amount) AS invoiced_balance, SUM(f.actual_amount) FILTER (WHERE f.txn_date <= LOCALTIMESTAMP) AS balance_as_of_today
    FROM far_txn f WHERE f.order_no = d.order_no AND f.order_line_no = d.order_line_no) t ON TRUE
  WHERE d.subsystem = 'ADV'
    AND (COALESCE($3, '') = '' OR d.line_status_code = $3)
    AND ($1 IS NULL OR $2 IS NULL OR COALESCE(a.ad_date, a.issue_date, d.cycle_begin_date, m.order_date) BETWEEN $1 AND $2)
    AND ($4 IS NULL OR m.adv_contract_id = $4)
    AND ($5 IS NULL OR (m.ship_master_customer_id = $5 AND m.ship_sub_customer_id = COALESCE($6, 0)))
    AND ($7 IS NULL OR (m.adv_agency_mast_cust_id = $7 AND m.adv_agency_sub_cust_id = COALESCE($8, 0)))
    AND ($9 IS NULL OR (m.bill_master_customer_id = $9 AND m.bill_sub_customer_id = COALESCE($10, 0)))
    AND ($11 IS NULL OR a.insertion_order_no = $11)
    AND ($12 IS NULL OR d.order_no = $12)
$$;

-- What a contract's insertion orders come to: earned pages (each line's earned page percentage),
-- the value invoiced, still to invoice and in all, the actual frequency (lines that fulfil the
-- frequency), the receipts, the scheduled (deferred) receipts, the receipts net of refunds and
-- the balance left.
CREATE FUNCTION usp_CalculateAdvContractProperties(ContractId bigint)
RETURNS TABLE (EARNED_PAGES numeric, CONTRACT_VALUE_INVOICED numeric, CONTRACT_VALUE_UNINVOICED numeric, TOTAL_CONTRACT_VALUE numeric, ACTUAL_FREQUENCY numeric,
  TOTAL_CONTRACT_RECEIPT numeric, TOTAL_CONTRACT_SCHEDULED_RECEIPT numeric, NET_CONTRACT_RECEIPT numeric, TOTAL_CONTRACT_BALANCE numeric) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(SUM(l.earned_page_pct) / 100, 0), COALESCE(SUM(l.actual_total_amount) FILTER (WHERE COALESCE(l.invoice_no, '') <> ''), 0),
    COALESCE(SUM(l.actual_total_amount) FILTER (WHERE COALESCE(l.invoice_no, '') = ''), 0), COALESCE(SUM(l.actual_total_amount), 0),
    COUNT(*) FILTER (WHERE l.master_product_flag = 'Y' AND COALESCE(a.credits_fulfill_freq_flag, 'Y') = 'Y'),
    COALESCE(SUM(l.payments), 0), COALESCE(SUM(l.deferred_payments), 0), COALESCE(SUM(l.payments - l.refunds), 0),
    COALESCE(SUM(l.actual_total_amount - l.payments - l.deferred_payments + l.refunds), 0)
  FROM adv_order_lines(NULL, NULL, NULL, $1, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL) l
  LEFT JOIN order_adv_detail a ON a.order_no = l.order_no AND a.order_line_no = l.order_line_no
$$;

-- The pricing summary of advertising insertion orders (the order lines of the ADV subsystem),
-- narrowed to a contract, an advertiser (the order's ship-to customer), an agency, a bill-to
-- customer, an insertion order or an order, to a line status and to ad dates between two dates
-- when given: counts, and per all lines, master product lines and surcharge lines the sums of
-- prices, discounts, amounts, taxes, shipping and totals, the payments (receipts, type 1 or 3,
-- taken off; deferred, type 9), refunds, the open AR balance (today's) and what is left to pay
-- and to invoice.
CREATE FUNCTION usp_CalculatePriceSummary(StartDate timestamp DEFAULT NULL, EndDate timestamp DEFAULT NULL, LineStatusCode citext DEFAULT NULL, ContractId bigint DEFAULT NULL,
  AdvertiserMasterCustomerId citext DEFAULT NULL, AdvertiserSubCustomerId integer DEFAULT NULL, AgencyMasterCustomerId citext DEFAULT NULL, AgencySubCustomerId integer DEFAULT NULL,
  BillCustomerMasterCustomerId citext DEFAULT NULL, BillCustomerSubCustomerId integer DEFAULT NULL, InsertionOrderNo citext DEFAULT NULL, OrderNo citext DEFAULT NULL)
RETURNS TABLE (NumberofContracts integer, NumberofInsertionOrders integer, NumberofOrderLines integer, NumberofOrderLinesForMasterProducts integer,
  NumberofOrderLinesForSurcharges integer, OrdersTotalUnitPrice numeric, OrdersTotalDiscount numeric, OrdersTotalAgencyDiscount numeric,
  OrdersTotalUnitAmount numeric, OrdersTotalQuantity numeric, OrdersTotalCouponAmount numeric, OrdersTotalExtendedAmount numeric, OrdersTotalAdjustments
  numeric, OrdersTotalTax numeric, OrdersTotalShipping numeric, OrdersTotalCancellationFees numeric, OrdersTotalLineTotals numeric,
  OrdersSubTotalPayments numeric, OrdersSubTotalDeferredPayments numeric, OrdersTotalPayments numeric, OrdersTotalInvoicedBalance numeric,
  OrdersTotalRefunds numeric, OrdersTotalBalanceAsOfToday numeric, OrdersTotalBalance numeric, OrdersTotalUninvoicedBalance numeric,
  MasterProductsTotalUnitPrice numeric, MasterProductsTotalDiscount numeric, MasterProductsTotalAgencyDiscount numeric, MasterProductsTotalUnitAmount
  numeric, MasterProductsTotalQuantity numeric, MasterProductsTotalCouponAmount numeric, MasterProductsTotalExtendedAmount numeric,
  MasterProductsTotalAdjustments numeric, MasterProductsTotalTax numeric, MasterProductsTotalShipping numeric, MasterProductsTotalCancellationFees
  numeric, MasterProductsTotalLineTotals numeric, MasterProductsSubTotalPayments numeric, MasterProductsSubTotalDeferredPayments numeric,
  MasterProductsTotalPayments numeric, MasterProductsTotalInvoicedBalance numeric, MasterProductsTotalRefunds numeric,
  MasterProductsTotalBalanceAsOfToday numeric, MasterProductsTotalBalance numeric, MasterProductsTotalUninvoicedBalance numeric,
  SurchargesTotalUnitPrice numeric, SurchargesTotalDiscount numeric, SurchargesTotalAgencyDiscount numeric, SurchargesTotalUnitAmount numeric,
  SurchargesTotalQuantity numeric, SurchargesTotalCouponAmount numeric, SurchargesTotalExtendedAmount numeric, SurchargesTotalAdjustments numeric,
  SurchargesTotalTax numeric, SurchargesTotalShipping numeric, SurchargesTotalCancellationFees numeric, SurchargesTotalLineTotals numeric,
  SurchargesSubTotalPayments numeric, SurchargesSubTotalDeferredPayments numeric, SurchargesTotalPayments numeric, SurchargesTotalInvoicedBalance
  numeric, SurchargesTotalRefunds numeric, SurchargesTotalBalanceAsOfToday numeric, SurchargesTotalBalance numeric, SurchargesTotalUninvoicedBalance
  numeric) LANGUAGE sql STABLE AS $$
  SELECT COUNT(DISTINCT l.adv_contract_id)::integer, COUNT(DISTINCT l.insertion_order_no)::integer, COUNT(*)::integer, (COUNT(*) FILTER (WHERE
    l.master_product_flag = 'Y'))::integer, (COUNT(*) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'))::integer,
    COALESCE(SUM(l.actual_unit_price), 0), COALESCE(SUM(l.actual_unit_discount), 0), COALESCE(SUM(l.actual_agency_unit_discount), 0),
    COALESCE(SUM(l.actual_unit_price - l.actual_unit_discount - l.actual_agency_unit_discount), 0), COALESCE(SUM(l.order_qty), 0),
    COALESCE(SUM(l.actual_coupon_amount), 0), COALESCE(SUM(l.actual_extended_amount), 0), COALESCE(SUM(l.actual_adjustment), 0),
    COALESCE(SUM(l.actual_tax_amount), 0), COALESCE(SUM(l.actual_ship_amount), 0), COALESCE(SUM(l.actual_cancellation_amount), 0),
    COALESCE(SUM(l.actual_total_amount), 0), COALESCE(SUM(l.payments), 0), COALESCE(SUM(l.deferred_payments), 0), COALESCE(SUM(l.payments +
    l.deferred_payments), 0), COALESCE(SUM(l.invoiced_balance), 0), COALESCE(SUM(l.refunds), 0), COALESCE(SUM(l.balance_as_of_today), 0),
    COALESCE(SUM(l.actual_total_amount - l.payments - l.deferred_payments + l.refunds), 0), COALESCE(SUM(CASE WHEN COALESCE(l.invoice_no, '') = '' THEN
    l.actual_total_amount ELSE 0 END), 0), COALESCE(SUM(l.actual_unit_price) FILTER (WHERE l.master_product_flag = 'Y'), 0),
    COALESCE(SUM(l.actual_unit_discount) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_agency_unit_discount) FILTER (WHERE
    l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_unit_price - l.actual_unit_discount - l.actual_agency_unit_discount) FILTER (WHERE
    l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.order_qty) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_coupon_amount)
    FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_extended_amount) FILTER (WHERE l.master_product_flag = 'Y'), 0),
    COALESCE(SUM(l.actual_adjustment) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_tax_amount) FILTER (WHERE
    l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_ship_amount) FILTER (WHERE l.master_product_flag = 'Y'), 0),
    COALESCE(SUM(l.actual_cancellation_amount) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_total_amount) FILTER (WHERE
    l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.payments) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.deferred_payments) FILTER
    (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.payments + l.deferred_payments) FILTER (WHERE l.master_product_flag = 'Y'), 0),
    COALESCE(SUM(l.invoiced_balance) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.refunds) FILTER (WHERE l.master_product_flag = 'Y'),
    0), COALESCE(SUM(l.balance_as_of_today) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_total_amount - l.payments -
    l.deferred_payments + l.refunds) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(CASE WHEN COALESCE(l.invoice_no, '') = '' THEN
    l.actual_total_amount ELSE 0 END) FILTER (WHERE l.master_product_flag = 'Y'), 0), COALESCE(SUM(l.actual_unit_price) FILTER (WHERE
    l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_unit_discount) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0),
    COALESCE(SUM(l.actual_agency_unit_discount) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_unit_price -
    l.actual_unit_discount - l.actual_agency_unit_discount) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.order_qty)
    FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_coupon_amount) FILTER (WHERE l.master_product_flag IS DISTINCT
    FROM 'Y'), 0), COALESCE(SUM(l.actual_extended_amount) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_adjustment)
    FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_tax_amount) FILTER (WHERE l.master_product_flag IS DISTINCT FROM
    'Y'), 0), COALESCE(SUM(l.actual_ship_amount) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_cancellation_amount)
    FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.actual_total_amount) FILTER (WHERE l.master_product_flag IS DISTINCT
    FROM 'Y'), 0), COALESCE(SUM(l.payments) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.deferred_payments) FILTER (WHERE
    l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.payments + l.deferred_payments) FILTER (WHERE l.master_product_flag IS DISTINCT FROM
    'Y'), 0), COALESCE(SUM(l.invoiced_balance) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.refunds) FILTER (WHERE
    l.master_product_flag IS DISTINCT FROM 'Y'), 0), COALESCE(SUM(l.balance_as_of_today) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0),
    COALESCE(SUM(l.actual_total_amount - l.payments - l.deferred_payments + l.refunds) FILTER (WHERE l.master_product_flag IS DISTINCT FROM 'Y'), 0),
    COALESCE(SUM(CASE WHEN COALESCE(l.invoice_no, '') = '' THEN l.actual_total_amount ELSE 0 END) FILTER (WHERE l.master_product_flag IS DISTINCT FROM
    'Y'), 0)
  FROM adv_order_lines(StartDate, EndDate, LineStatusCode, ContractId, AdvertiserMasterCustomerId, AdvertiserSubCustomerId, AgencyMasterCustomerId, AgencySubCustomerId,
    BillCustomerMasterCustomerId, BillCustomerSubCustomerId, InsertionOrderNo, OrderNo) l
$$;

-- The purchase analysis of advertising insertion orders, narrowed to a contract, an advertiser,
-- an agency or a medium (on an issue date and supplement, or within a cycle): the first, last
-- and largest insertion order line (master products), and this year's and all time's purchases
-- of insertions and of surcharges, insertion orders and earned pages, and the purchases per ad
-- type (DISPLAY, CLASSIFIED, WEB, SPONSORSHIP).
CREATE FUNCTION usp_CalculatePurchaseAnalysis(ContractId bigint DEFAULT NULL, AdvertiserMasterCustomerId citext DEFAULT NULL, AdvertiserSubCustomerId integer DEFAULT NULL,
  AgencyMasterCustomerId citext DEFAULT NULL, AgencySubCustomerId integer DEFAULT NULL, MediaCode citext DEFAULT NULL, IssueDate timestamp DEFAULT NULL,
  SupplementSeq bigint DEFAULT NULL, CycleBeginDate timestamp DEFAULT NULL, CycleEndDate timestamp DEFAULT NULL)
RETURNS TABLE (FirstInsertionOrderBaseTotal numeric, FirstInsertionOrderOrderDate timestamp, FirstInsertionOrderAdDate timestamp, FirstInsertionOrderAdvertisingMedia citext,
  FirstInsertionOrderProductCode citext, FirstInsertionOrderCurrencyCode citext, LastInsertionOrderBaseTotal numeric, LastInsertionOrderOrderDate timestamp,
  LastInsertionOrderAdDate timestamp, LastInsertionOrderAdvertisingMedia citext, LastInsertionOrderProductCode citext, LastInsertionOrderCurrencyCode citext,
  LargestInsertionOrderBaseTotal numeric, LargestInsertionOrderOrderDate timestamp, LargestInsertionOrderAdDate timestamp, LargestInsertionOrderAdvertisingMedia citext,
  LargestInsertionOrderProductCode citext, LargestInsertionOrderCurrencyCode citext, YearToDateSubtotalInsertionPurchases numeric, YearToDateSubtotalSurchargeFees numeric,
  YearToDateTotalAdvertisingPurchases numeric, YearToDateTotalNumberOfInsertionOrders integer, YearToDateTotalEarnedPages numeric, LifetimeSubtotalInsertionPurchases numeric,
  LifetimeSubtotalSurchargeFees numeric, LifetimeTotalAdvertisingPurchases numeric, LifetimeTotalNumberOfInsertionOrders integer, LifetimeTotalEarnedPages numeric,
  TotalPrintDisplayAdPurchases numeric, TotalClassifiedAdPurchases numeric, TotalWebAdPurchases numeric, TotalSponsershipPurchases numeric) LANGUAGE sql STABLE AS $$
  WITH l AS (SELECT l.*, l.order_date >= date_trunc('year', LOCALTIMESTAMP) AS this_year
    FROM adv_order_lines(NULL, NULL, NULL, $1, $2, $3, $4, $5, NULL, NULL, NULL, NULL) l
    JOIN order_adv_detail a ON a.order_no = l.order_no AND a.order_line_no = l.order_line_no
    WHERE ($6 IS NULL OR l.adv_media = $6) AND ($7 IS NULL OR a.issue_date = $7) AND ($8 IS NULL OR a.supplement_seq = $8)
      AND ($9 IS NULL OR l.ad_date >= $9) AND ($10 IS NULL OR l.ad_date <= $10)),
  f AS (SELECT * FROM l WHERE master_product_flag = 'Y' ORDER BY order_date, order_no, order_line_no LIMIT 1),
  z AS (SELECT * FROM l WHERE master_product_flag = 'Y' ORDER BY order_date DESC, order_no DESC, order_line_no DESC LIMIT 1),
  g AS (SELECT * FROM l WHERE master_product_flag = 'Y' ORDER BY base_total_amount DESC, order_date DESC LIMIT 1)
  SELECT f.base_total_amount, f.order_date, f.ad_date, f.adv_media, f.product_code, f.currency_code,
    z.base_total_amount, z.order_date, z.ad_date, z.adv_media, z.product_code, z.currency_code,
    g.base_total_amount, g.order_date, g.ad_date, g.adv_media, g.product_code, g.currency_code,
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE this_year AND master_product_flag = 'Y'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE this_year AND master_product_flag IS DISTINCT FROM 'Y'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE this_year),
    (SELECT COUNT(DISTINCT insertion_order_no)::integer FROM l WHERE this_year),
    (SELECT COALESCE(SUM(earned_page_pct) / 100, 0) FROM l WHERE this_year),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE master_product_flag = 'Y'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE master_product_flag IS DISTINCT FROM 'Y'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l),
    (SELECT COUNT(DISTINCT insertion_order_no)::integer FROM l),
    (SELECT COALESCE(SUM(earned_page_pct) / 100, 0) FROM l),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE ad_type_code = 'DISPLAY'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE ad_type_code = 'CLASSIFIED'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE ad_type_code = 'WEB'),
    (SELECT COALESCE(SUM(base_total_amount), 0) FROM l WHERE ad_type_code = 'SPONSORSHIP')
  FROM (SELECT 1) one LEFT JOIN f ON TRUE LEFT JOIN z ON TRUE LEFT JOIN g ON TRUE
$$;

-- The room schedules among those being saved (rows of id, facility, room, effective start and
-- end, deleted flag, as the caller lists them) that overlap another reservation of the same
-- facility room: a stored one not among them, or another of them not deleted; each with the
-- room and the range it overlaps.
CREATE FUNCTION udf_CheckScheduleConflicts(ip_rows text)
RETURNS TABLE (MTG_ROOM_SCHEDULE_MASTER_ID bigint, FACILITY_MAST_CUST citext, FACILITY_ROOM_ID citext, CONFLICT_START_DATE timestamp, CONFLICT_END_DATE timestamp)
LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE format($q$
    WITH c AS (SELECT c.id::bigint AS id, c.cust::citext AS cust, c.room::citext AS room, c.s::timestamp AS s, c.e::timestamp AS e, c.deleted::citext AS deleted
      FROM (VALUES %s) AS c(id, cust, room, s, e, deleted)),
    o AS (SELECT m.mtg_room_schedule_master_id AS id, m.facility_mast_cust AS cust, m.facility_room_id AS room,
        m.start_date - make_interval(mins => COALESCE(m.setup_time, 0)) AS s, m.end_date + make_interval(mins => COALESCE(m.breakdown_time, 0)) AS e
      FROM mtg_room_schedule_master m WHERE NOT EXISTS (SELECT 1 FROM c WHERE c.id = m.mtg_room_schedule_master_id)
      UNION ALL SELECT c.id, c.cust, c.room, c.s, c.e FROM c WHERE c.deleted = 'N')
    SELECT c.id, c.cust, c.room, o.s, o.e FROM c JOIN o ON o.cust = c.cust AND o.room = c.room AND o.id <> c.id AND o.s < c.e AND c.s < o.e
    WHERE c.deleted = 'N' ORDER BY c.id, o.s$q$, ip_rows);
END $$;

-- A copy of a fundraising event (with its sub-events, their dates moved as far as the event's
-- start moves) under a new name, fiscal year and dates; the copy's sub-events start to be
-- decided (TBD) when asked. Gives the new event's number.
CREATE FUNCTION usp_CopyEvent(ip_COPY_EVENTID bigint, ip_COPY_AS_EVENT_NAME citext, ip_COPY_FOR_FISCAL_YEAR citext, ip_COPIED_EVENT_START_DATE timestamp,
  ip_COPIED_EVENT_END_DATE timestamp, ip_COPIED_BY_USER citext, ip_TBDFLAG citext, ip_COPYQUESTIONIARE citext,
  OUT op_COPIED_EVENTID bigint, OUT op_ERRORNO integer, OUT op_ERRORMESSAGE citext) LANGUAGE plpgsql AS $$
DECLARE e fnd_event_master; shift interval; tbd boolean := upper(COALESCE(ip_TBDFLAG, '')) IN ('1', 'Y', 'TRUE');
BEGIN
  SELECT * INTO e FROM fnd_event_master WHERE fnd_event_master_id = ip_COPY_EVENTID;
  IF NOT FOUND THEN
    RAISE EXCEPTION 'Event % was not found.', ip_COPY_EVENTID;
  END IF;
  shift := COALESCE(NULLIF(ip_COPIED_EVENT_START_DATE, '0001-01-01') - e.start_date, interval '0');
  op_COPIED_EVENTID := (SELECT NewId FROM GetNextID('FND_EVENT_MASTER', 'FND_EVENT_MASTER_ID', ip_COPIED_BY_USER));
  e.previous_fnd_event_master_id := e.fnd_event_master_id; e.fnd_event_master_id := op_COPIED_EVENTID;
  e.function_name := COALESCE(NULLIF(ip_COPY_AS_EVENT_NAME, ''), e.function_name); e.fiscal_year_code := COALESCE(NULLIF(ip_COPY_FOR_FISCAL_YEAR, ''), e.fiscal_year_code);
  e.start_date := COALESCE(NULLIF(ip_COPIED_EVENT_START_DATE, '0001-01-01'), e.start_date); e.end_date := COALESCE(NULLIF(ip_COPIED_EVENT_END_DATE, '0001-01-01'), e.end_date);
  e.addoper := ip_COPIED_BY_USER; e.adddate := LOCALTIMESTAMP; e.modoper := NULL; e.moddate := NULL; e.concurrency_id := 0;
  INSERT INTO fnd_event_master SELECT e.*;
  INSERT INTO fnd_event_detail (fnd_event_detail_id, fnd_event_master_id, event_name, event_status_date, sort_order, event_description, alternate_description,
    location_mast_cust_id, location_sub_cust_id, start_date, end_date, project_number, registrant_capacity, requires_registration_flag, registration_cutoff_date,
    city, venue, state, distance, comments, auction_types, tbd_start_date_flag, volunteers_event_flag, active_flag, location_name, required_event_flag,
    chair_master_customer_id, chair_sub_customer_id, taxable_flag, special_taxable_flag, previous_fnd_event_master_id, previous_fnd_event_detail_id,
    capacity_total, capacity_other, national_flag, event_type_code, event_status_code, event_season_code, appeal_code, country_code, fiscal_year_code,
    event_type_subcode, addoper)
  SELECT (SELECT NewId FROM GetNextID('FND_EVENT_DETAIL', 'FND_EVENT_DETAIL_ID', ip_COPIED_BY_USER) WHERE d.fnd_event_detail_id IS NOT NULL), op_COPIED_EVENTID,
    d.event_name, LOCALTIMESTAMP, d.sort_order, d.event_description, d.alternate_description, d.location_mast_cust_id, d.location_sub_cust_id,
    d.start_date + shift, d.end_date + shift, d.project_number, d.registrant_capacity, d.requires_registration_flag, d.registration_cutoff_date + shift,
    d.city, d.venue, d.state, d.distance, d.comments, d.auction_types, CASE WHEN tbd THEN 'Y' ELSE d.tbd_start_date_flag END, d.volunteers_event_flag,
    d.active_flag, d.location_name, d.required_event_flag, d.chair_master_customer_id, d.chair_sub_customer_id, d.taxable_flag, d.special_taxable_flag,
    d.fnd_event_master_id, d.fnd_event_detail_id, d.capacity_total, d.capacity_other, d.national_flag, d.event_type_code, d.event_status_code,
    d.event_season_code, d.appeal_code, d.country_code, COALESCE(NULLIF(ip_COPY_FOR_FISCAL_YEAR, ''), d.fiscal_year_code), d.event_type_subcode, ip_COPIED_BY_USER
  FROM fnd_event_detail d WHERE d.fnd_event_master_id = ip_COPY_EVENTID ORDER BY d.fnd_event_detail_id;
  op_ERRORNO := 0;
END $$;

-- Inactivates (INACTIVATE), declines (DECLINE), withdraws (WITHDRAW) or sets up again (RESETUP,
-- as ACTIVE) the listed reviewers (comma-separated ids) of a call's submission type, with the
-- reason and comments; the open review assignments of those taken off are cancelled when asked.
CREATE FUNCTION usp_Abs_PerformActionOnSubmissionTypeReviewers(action_type citext, abs_call_code citext, submission_type_code citext,
  CancelCurrentReviewAssignments citext, abs_call_submission_type_reviewer_ids text, Reason citext, Comments citext,
  OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE plpgsql AS $$
#variable_conflict use_variable
DECLARE status citext := CASE upper(action_type) WHEN 'INACTIVATE' THEN 'INACTIVE' WHEN 'DECLINE' THEN 'DECLINED' WHEN 'WITHDRAW' THEN 'WITHDRAWN' WHEN 'RESETUP' THEN 'ACTIVE' END;
  ids bigint[] := string_to_array(regexp_replace(COALESCE(abs_call_submission_type_reviewer_ids, ''), '\s', '', 'g'), ',')::bigint[];
BEGIN
  IF status IS NULL THEN
    RAISE EXCEPTION 'Unknown reviewer action %.', action_type;
  END IF;
  UPDATE abs_call_submission_type_reviewer r SET participation_status_code = status, participation_status_date = LOCALTIMESTAMP,
    participation_reason_code = NULLIF(Reason, ''), comments = COALESCE(NULLIF(Comments, ''), r.comments), moddate = LOCALTIMESTAMP
  WHERE r.abs_call_submission_type_reviewer_id = ANY (ids) AND r.abs_call_code = abs_call_code AND r.submission_type_code = submission_type_code;
  IF CancelCurrentReviewAssignments = 'Y' AND status <> 'ACTIVE' THEN
    UPDATE abs_submission_reviewer s SET assignment_status_code = 'CANCELLED', assignment_status_date = LOCALTIMESTAMP, moddate = LOCALTIMESTAMP
    WHERE s.abs_call_submission_type_reviewer_id = ANY (ids) AND s.review_received_date IS NULL
      AND s.assignment_status_code IS DISTINCT FROM 'CANCELLED' AND s.assignment_status_code IS DISTINCT FROM 'COMPLETED';
  END IF;
  op_ErrorNo := 0;
END $$;

-- Copies the base review process events (with their e-mails) of one organization unit to another
-- that lacks them (by event code), under new numbers.
CREATE FUNCTION usp_ImportAbstractBaseProcessEvents(ip_source_org_id citext, ip_source_org_unit_id citext, ip_target_org_id citext, ip_target_org_unit_id citext)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE b abs_review_process_base; old_id bigint; copied integer := 0;
BEGIN
  FOR b IN SELECT * FROM abs_review_process_base s WHERE s.org_id = ip_source_org_id AND s.org_unit_id = ip_source_org_unit_id
      AND NOT EXISTS (SELECT 1 FROM abs_review_process_base t WHERE t.org_id = ip_target_org_id AND t.org_unit_id = ip_target_org_unit_id
        AND t.review_process_event_code = s.review_process_event_code) ORDER BY s.review_process_seq LOOP
    old_id := b.abs_review_process_base_id;
    b.abs_review_process_base_id := (SELECT NewId FROM GetNextID('ABS_REVIEW_PROCESS_BASE', 'ABS_REVIEW_PROCESS_BASE_ID', 'ADMIN'));
    b.org_id := ip_target_org_id; b.org_unit_id := ip_target_org_unit_id; b.adddate := LOCALTIMESTAMP; b.moddate := NULL; b.concurrency_id := 0;
    INSERT INTO abs_review_process_base SELECT b.*;
    INSERT INTO abs_review_process_email_base (abs_review_process_email_base_id, abs_review_process_base_id, org_id, org_unit_id, nts_notification_id,
      notification_email_body, comments, staff_or_reviewer_code, reviewer_role_code, staff_role_code, addoper)
    SELECT (SELECT NewId FROM GetNextID('ABS_REVIEW_PROCESS_EMAIL_BASE', 'ABS_REVIEW_PROCESS_EMAIL_BASE_ID', 'ADMIN') WHERE e.abs_review_process_email_base_id IS NOT NULL),
      b.abs_review_process_base_id, ip_target_org_id, ip_target_org_unit_id, e.nts_notification_id, e.notification_email_body, e.comments,
      e.staff_or_reviewer_code, e.reviewer_role_code, e.staff_role_code, e.addoper
    FROM abs_review_process_email_base e WHERE e.abs_review_process_base_id = old_id;
    copied := copied + 1;
  END LOOP;
  RETURN copied;
END $$;

-- The reviewer terms being saved (rows of number, customer, sub customer, approved-for code,
-- begin and end date, as the caller lists them) that overlap a stored term of the same reviewer
-- and code (both ends inclusive; a term without end runs on).
CREATE FUNCTION udf_AbsReviewerTermExist(ip_rows text)
RETURNS TABLE (ROW_NUMBER integer, MASTER_CUSTOMER_ID citext, SUB_CUSTOMER_ID integer, REVIEWER_APPROVED_FOR_CODE citext) LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE format($q$
    SELECT DISTINCT c.n::integer, c.m::citext, c.s::integer, c.code::citext
    FROM (VALUES %s) AS c(n, m, s, code, b, e)
    JOIN abs_reviewer_term t ON t.master_customer_id = c.m::citext AND t.sub_customer_id = c.s::integer AND t.reviewer_approved_for_code = c.code::citext
      AND t.begin_date::date <= COALESCE(c.e::timestamp::date, 'infinity') AND c.b::timestamp::date <= COALESCE(t.end_date::date, 'infinity')
    ORDER BY 1$q$, ip_rows);
END $$;

-- The staff of a call's submission type, as "name (role)" joined by commas.
CREATE FUNCTION Get_SubmissionType_Staff_Names(ip_abs_call_code citext, ip_submission_type_code citext) RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT string_agg(COALESCE(c.label_name, s.master_customer_id) || COALESCE(' (' || s.staff_role_code || ')', ''), ', ' ORDER BY c.label_name, s.master_customer_id)::citext
  FROM abs_call_submission_type_staff s LEFT JOIN customer c ON c.master_customer_id = s.master_customer_id AND c.sub_customer_id = s.sub_customer_id
  WHERE s.abs_call_code = $1 AND s.submission_type_code = $2 AND COALESCE(s.active_flag, 'Y') = 'Y'
$$;

-- Y when an award program of the organization unit has no nominees or reviewers (it may be
-- deleted), else N.
CREATE FUNCTION udf_CanDeleteAwardDetail(ip_org_id citext, ip_org_unit_id citext, ip_award_id bigint) RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT (CASE WHEN EXISTS (SELECT 1 FROM awd_nominee WHERE org_id = $1 AND org_unit_id = $2 AND award_id = $3)
    OR EXISTS (SELECT 1 FROM awd_program_reviewer WHERE org_id = $1 AND org_unit_id = $2 AND award_id = $3) THEN 'N' ELSE 'Y' END)::citext
$$;

-- The reviewers of an award program that are current on a date (not inactive, declined or
-- withdrawn by then), as their reviewer numbers joined by commas.
CREATE FUNCTION udf_GetCurrentReviewersForAward(ip_award_id bigint, ip_date timestamp) RETURNS citext LANGUAGE sql STABLE AS $$
  SELECT string_agg(r.award_reviewer_id::text, ',' ORDER BY r.award_reviewer_id)::citext
  FROM awd_program_reviewer r
  WHERE r.award_id = $1 AND NOT (COALESCE(r.reviewer_status_code, '') IN ('INACTIVE', 'DECLINED', 'WITHDRAWN') AND COALESCE(r.moddate, r.adddate) <= $2)
$$;

-- An organization unit's own copy of the default event control of a subsystem's event (or of all
-- its events without one); answers error number 0 and a message.
CREATE FUNCTION create_default_notify_setup(pstrOrgId citext, pstrOrgUnitId citext, pstrAddOper citext, pstrEventCode citext, pstrSubSystem citext,
  OUT po_err_num citext, OUT po_err_txt citext) LANGUAGE plpgsql AS $$
DECLARE copied integer;
BEGIN
  INSERT INTO app_event_control (org_id, org_unit_id, subsystem, event_code, description, send_email_flag, email_from_address, email_subject, email_body,
    internal_only_flag, internal_email_subject, internal_email_body, create_activity_flag, activity_text, create_contact_tracking_flag, followup_days,
    detail_display_flag, call_topic_code, staff_user_id, addoper)
  SELECT pstrOrgId, pstrOrgUnitId, b.subsystem, b.event_code, b.description, b.send_email_flag, b.email_from_address, b.email_subject, b.email_body,
    b.internal_only_flag, b.internal_email_subject, b.internal_email_body, b.create_activity_flag, b.activity_text, b.create_contact_tracking_flag, b.followup_days,
    b.detail_display_flag, b.call_topic_code, b.staff_user_id, pstrAddOper
  FROM app_event_control_base b WHERE b.subsystem = pstrSubSystem AND (COALESCE(pstrEventCode, '') = '' OR b.event_code = pstrEventCode)
  ON CONFLICT DO NOTHING;
  GET DIAGNOSTICS copied = ROW_COUNT;
  po_err_num := '0';
  po_err_txt := copied || ' event setup(s) created.';
END $$;

-- Uploads the transcript rows of a job (TRN_UPLOAD) of an organization unit, of one program or
-- ad hoc: each row whose customer is unknown, or that repeats a transcript the customer has of the
-- program when repeats are not included, gets its reason as upload status; in PROD mode the other
-- rows become customer transcripts and are marked uploaded. Gives the first reason met, if any,
-- as the message.
CREATE FUNCTION UploadTranscripts(ip_called_from citext, ip_process_date timestamp, ip_org_id citext, ip_org_unit_id citext, ip_job_id bigint, ip_run_mode citext,
  ip_transcript_control citext, ip_program_id citext, ip_include_repeat_transcript citext, OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE plpgsql AS $$
BEGIN
  UPDATE trn_upload u SET upload_status_description = CASE
      WHEN NOT EXISTS (SELECT 1 FROM customer c WHERE c.master_customer_id = u.master_customer_id AND c.sub_customer_id = u.sub_customer_id) THEN 'Customer not found.'
      WHEN ip_include_repeat_transcript IS DISTINCT FROM 'Y' AND EXISTS (SELECT 1 FROM trn_cus_transcript t WHERE t.master_customer_id = u.master_customer_id
        AND t.sub_customer_id = u.sub_customer_id AND t.org_id = u.org_id AND t.org_unit_id = u.org_unit_id
        AND t.program_id IS NOT DISTINCT FROM u.program_id AND t.ad_hoc_activity_descr IS NOT DISTINCT FROM u.ad_hoc_activity_descr)
        THEN 'Duplicate transcript record cannot be created.' END
  WHERE u.org_id = ip_org_id AND u.org_unit_id = ip_org_unit_id AND COALESCE(u.uploaded_flag, 'N') <> 'Y'
    AND (COALESCE(ip_job_id, 0) = 0 OR u.job_id = ip_job_id) AND (COALESCE(ip_program_id, '') = '' OR u.program_id = ip_program_id);
  IF upper(ip_run_mode) = 'PROD' THEN
    INSERT INTO trn_cus_transcript (trn_cus_transcript_id, org_id, org_unit_id, master_customer_id, sub_customer_id, program_id, program_title, sub_program,
      ad_hoc_activity_descr, product_id, upload_batch_id, ce_credits, ce_credit_date, ce_credit_type_code, order_no, order_line_no, attendance_flag, test_version,
      exam_form_id, exam_code, course_code, start_date, end_date, location_name, pass_fail_code, transcript_status_code, grade_code, comments, addoper)
    SELECT (SELECT NewId FROM GetNextID('TRN_CUS_TRANSCRIPT', 'TRN_CUS_TRANSCRIPT_ID', ip_called_from) WHERE u.sequence_no IS NOT NULL), u.org_id, u.org_unit_id,
      u.master_customer_id, u.sub_customer_id, u.program_id, u.program_title, u.sub_program, u.ad_hoc_activity_descr, u.product_id, u.upload_batch_id, u.ce_credits,
      COALESCE(u.ce_credit_date, ip_process_date), u.ce_credit_type_code, u.order_no, u.order_line_no, u.attendance_flag, u.test_version, u.exam_form_id, u.exam_code,
      u.course_code, u.start_date, u.end_date, u.location_name, u.pass_fail_code, u.transcript_status_code, u.grade_code, u.comments, ip_called_from
    FROM trn_upload u
    WHERE u.org_id = ip_org_id AND u.org_unit_id = ip_org_unit_id AND COALESCE(u.uploaded_flag, 'N') <> 'Y' AND u.upload_status_description IS NULL
      AND (COALESCE(ip_job_id, 0) = 0 OR u.job_id = ip_job_id) AND (COALESCE(ip_program_id, '') = '' OR u.program_id = ip_program_id)
    ORDER BY u.sequence_no;
    UPDATE trn_upload u SET uploaded_flag = 'Y', upload_status_description = 'Uploaded.'
    WHERE u.org_id = ip_org_id AND u.org_unit_id = ip_org_unit_id AND COALESCE(u.uploaded_flag, 'N') <> 'Y' AND u.upload_status_description IS NULL
      AND (COALESCE(ip_job_id, 0) = 0 OR u.job_id = ip_job_id) AND (COALESCE(ip_program_id, '') = '' OR u.program_id = ip_program_id);
  END IF;
  op_ErrorNo := 0;
  op_ErrorMessage := COALESCE((SELECT u.upload_status_description FROM trn_upload u
    WHERE u.org_id = ip_org_id AND u.org_unit_id = ip_org_unit_id AND COALESCE(u.uploaded_flag, 'N') <> 'Y' AND u.upload_status_description IS NOT NULL
      AND (COALESCE(ip_job_id, 0) = 0 OR u.job_id = ip_job_id) AND (COALESCE(ip_program_id, '') = '' OR u.program_id = ip_program_id)
    ORDER BY u.sequence_no LIMIT 1), '');
END $$;

-- The transcript of a customer's completed certification requirement option: the option's
-- program, course, exam and credits (today's credit date without one), linked to the option.
CREATE FUNCTION CreateTranscript(ip_called_from citext, ip_process_date timestamp, ip_transcript_source citext, ip_org_id citext, ip_org_unit_id citext,
  ip_master_customer_id citext, ip_sub_customer_id integer, ip_ce_credit_date text, ip_start_date text, ip_end_date text, ip_order_no citext, ip_order_line_no integer,
  ip_product_id bigint, ip_grade_code citext, ip_sub_program citext, ip_certification_code citext, ip_application_date timestamp, ip_requirement_id citext,
  ip_option_number integer, OUT op_ErrorNo integer, OUT op_ErrorMessage citext) LANGUAGE plpgsql AS $$
DECLARE d crt_cus_requirement_detail; new_id bigint;
BEGIN
  SELECT * INTO d FROM crt_cus_requirement_detail WHERE org_id = ip_org_id AND org_unit_id = ip_org_unit_id AND certification_code = ip_certification_code
    AND requirement_id = ip_requirement_id AND option_number = ip_option_number AND master_customer_id = ip_master_customer_id
    AND sub_customer_id = ip_sub_customer_id AND application_date = ip_application_date;
  IF NOT FOUND THEN
    RAISE EXCEPTION 'Requirement option % of % was not found.', ip_option_number, ip_requirement_id;
  END IF;
  new_id := (SELECT NewId FROM GetNextID('TRN_CUS_TRANSCRIPT', 'TRN_CUS_TRANSCRIPT_ID', ip_called_from));
  INSERT INTO trn_cus_transcript (trn_cus_transcript_id, org_id, org_unit_id, master_customer_id, sub_customer_id, program_id, course_code, exam_code, product_id,
    order_no, order_line_no, ce_credits, ce_credit_date, ce_credit_type_code, course_type_code, certification_code, requirement_id, grade_code, sub_program,
    program_title, start_date, end_date, addoper)
  VALUES (new_id, ip_org_id, ip_org_unit_id, ip_master_customer_id, ip_sub_customer_id, d.program_id, d.course_code, d.exam_code,
    COALESCE(NULLIF(ip_product_id, 0), d.product_id), COALESCE(NULLIF(ip_order_no, ''), d.order_no), COALESCE(NULLIF(ip_order_line_no, 0), d.order_line_no),
    COALESCE(d.ce_earned, d.ce_credits), COALESCE(NULLIF(ip_ce_credit_date, '')::timestamp, d.ce_credit_date, d.completed_date, ip_process_date),
    d.ce_credit_type_code, d.course_type_code, ip_certification_code, ip_requirement_id, COALESCE(NULLIF(ip_grade_code, ''), d.grade_code),
    NULLIF(ip_sub_program, ''), d.description, NULLIF(ip_start_date, '')::timestamp, NULLIF(ip_end_date, '')::timestamp, ip_called_from);
  UPDATE crt_cus_requirement_detail SET trn_cus_transcript_id = new_id, modoper = ip_called_from, moddate = LOCALTIMESTAMP
  WHERE org_id = ip_org_id AND org_unit_id = ip_org_unit_id AND certification_code = ip_certification_code AND requirement_id = ip_requirement_id
    AND option_number = ip_option_number AND master_customer_id = ip_master_customer_id AND sub_customer_id = ip_sub_customer_id AND application_date = ip_application_date;
  op_ErrorNo := 0;
END $$;

-- Whether another member of the committee (not the member row given) holds the same position
-- for the same customer over dates that overlap (an end of 0001-01-01 or none runs on).
CREATE FUNCTION CommitteeMemberExist(pstrCommitteeMasterCustomer citext, pstrCommitteeSubMasterCustomer integer, pstrMemberMasterCustomer citext,
  pstrMemberSubMasterCustomer integer, pstrPositionCode citext, pdtBeginDate timestamp, pdtEndDate timestamp, pstrMemberId bigint DEFAULT NULL, OUT IsExist boolean)
LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM com_committee_member m
    WHERE m.committee_mast_cust = $1 AND m.committee_sub_cust = $2 AND m.member_mast_cust = $3 AND m.member_sub_cust = $4
      AND m.position_code IS NOT DISTINCT FROM NULLIF($5, '') AND ($8 IS NULL OR m.com_committee_member_id <> $8)
      AND COALESCE(m.begin_date, '-infinity') <= COALESCE(NULLIF($7, '0001-01-01'), 'infinity')
      AND COALESCE(NULLIF($6, '0001-01-01'), '-infinity') <= COALESCE(NULLIF(m.end_date, '0001-01-01'), 'infinity'))
$$;

-- A donor's involvement in fundraising: per campaign, fund and appeal given to, the number of
-- gifts, their total and the last gift's date.
CREATE FUNCTION FND_GetInvolvementData(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS TABLE (CAMPAIGN citext, FUND citext, APPEAL citext, GIFT_COUNT bigint, TOTAL_AMOUNT numeric, LAST_GIFT_DATE timestamp) LANGUAGE sql STABLE AS $$
  SELECT cr.campaign, cr.fund, cr.appeal, COUNT(*), SUM(cr.credit_amount), MAX(cr.txn_date)
  FROM fnd_credit cr WHERE cr.org_id = $1 AND cr.org_unit_id = $2 AND cr.master_customer_id = $3 AND cr.sub_customer_id = $4
  GROUP BY cr.campaign, cr.fund, cr.appeal ORDER BY MAX(cr.txn_date) DESC
$$;

-- A donor's donation order lines (subsystem FND), the latest first.
CREATE FUNCTION FND_GetRecentDonationOrders(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer)
RETURNS TABLE (ORDER_NO citext, ORDER_LINE_NO integer, ORDER_DATE timestamp, PRODUCT_CODE citext, CAMPAIGN citext, FUND citext, APPEAL citext,
  LINE_STATUS_CODE citext, ACTUAL_TOTAL_AMOUNT numeric) LANGUAGE sql STABLE AS $$
  SELECT d.order_no, d.order_line_no, COALESCE(d.order_date, m.order_date), d.product_code, d.campaign, d.fund, d.appeal, d.line_status_code, d.actual_total_amount
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  WHERE d.org_id = $1 AND d.org_unit_id = $2 AND d.subsystem = 'FND' AND m.bill_master_customer_id = $3 AND m.bill_sub_customer_id = $4
  ORDER BY COALESCE(d.order_date, m.order_date) DESC, d.order_no DESC, d.order_line_no
$$;

-- A donor's activities in the organization unit, the latest first.
CREATE FUNCTION FND_GetRecentDonorActivities(org_id citext, org_unit_id citext, master_customer_id citext, sub_customer_id integer, "user" citext)
RETURNS TABLE (CUS_ACTIVITY_ID bigint, ACTIVITY_DATE timestamp, ACTIVITY_TEXT citext, FOLLOWUP_DATE timestamp, RESOLVED_FLAG citext, ADDOPER citext) LANGUAGE sql STABLE AS $$
  SELECT a.cus_activity_id, a.activity_date, a.activity_text, a.followup_date, a.resolved_flag, a.addoper
  FROM cus_activity a WHERE a.org_id = $1 AND a.org_unit_id = $2 AND a.master_customer_id = $3 AND a.sub_customer_id = $4
  ORDER BY a.activity_date DESC NULLS LAST, a.cus_activity_id DESC
$$;

-- Stands in for SQL Server's sysobjects as far as the abstracts read it: the stored procedures
-- (functions here) by name, of type P.
CREATE VIEW sysobjects AS
  SELECT p.proname::citext AS name, 'P'::citext AS type FROM pg_proc p WHERE p.pronamespace = 'public'::regnamespace;

-- An author rule of abstract submissions (the procedures whose names begin usp_Abs_Author_Rule):
-- Y when the author is a customer whose status is active (its code's option 2), else N.
CREATE FUNCTION usp_Abs_Author_Rule(MasterCustomerId citext, SubCustomerId integer, OUT Result citext) LANGUAGE sql STABLE AS $$
  SELECT (CASE WHEN EXISTS (SELECT 1 FROM customer c JOIN app_code s ON s.subsystem = 'CUS' AND s.type = 'CUSTOMER_STATUS' AND s.code = c.customer_status_code
    WHERE c.master_customer_id = $1 AND c.sub_customer_id = $2 AND s.option_2 = 'ACTIVE') THEN 'Y' ELSE 'N' END)::citext
$$;

-- The CE credits a customer earns for a program (or product): the credit type the customer's
-- transcript country and state map to in the organization unit, with the credits the program
-- allows for it, else the product's.
CREATE FUNCTION GetCECredits(ip_master_customer_id citext, ip_sub_customer_id integer, ip_product_id bigint, ip_org_id citext, ip_org_unit_id citext, ip_program_id citext)
RETURNS TABLE (CE_CREDIT_TYPE_CODE citext, CE_CREDITS numeric) LANGUAGE sql STABLE AS $$
  SELECT m.ce_credit_type_code, COALESCE(p.ce_credits_allowed, e.ce_credits, 0)
  FROM customer c JOIN trn_ce_type_mapping m ON m.org_id = $4 AND m.org_unit_id = $5 AND m.country_code = c.transcript_country_code AND m.state_code = c.transcript_state_code
    LEFT JOIN trn_program_ce p ON p.org_id = $4 AND p.org_unit_id = $5 AND p.program_id = $6 AND p.ce_credit_type_code = m.ce_credit_type_code
    LEFT JOIN product_education_ce e ON e.product_id = $3 AND e.ce_credit_type_code = m.ce_credit_type_code
  WHERE c.master_customer_id = $1 AND c.sub_customer_id = $2
$$;

-- The key lines of an ACS job (usp_MinAvailableAddressDetailKeyLineID): each address detail
-- staged for the job in TRS_PROCESSEDRECORD_FOR_ACS that has no key line yet gets the lowest key
-- line id not in use, the details taken in the order they were last updated (the mode, PROD,
-- changes nothing).
CREATE FUNCTION usp_MinAvailableAddressDetailKeyLineID(ip_trsJobId bigint, ip_mode citext, OUT pn_Err_Code integer, OUT pv_Err_Msg citext)
LANGUAGE plpgsql AS $$
DECLARE r record;
BEGIN
  FOR r IN SELECT DISTINCT p.master_customer_id, p.sub_customer_id, p.cus_address_id, p.address_type_code, COALESCE(d.moddate, d.adddate) AS updated
    FROM trs_processedrecord_for_acs p
    JOIN cus_address_detail d ON d.master_customer_id = p.master_customer_id AND d.sub_customer_id = p.sub_customer_id
      AND d.cus_address_id = p.cus_address_id AND d.address_type_code = p.address_type_code
    WHERE p.trs_job_id = ip_trsJobId AND NOT EXISTS (SELECT 1 FROM cus_address_detail_key_line k WHERE k.master_customer_id = p.master_customer_id
      AND k.sub_customer_id = p.sub_customer_id AND k.cus_address_id = p.cus_address_id AND k.address_type_code = p.address_type_code)
    ORDER BY updated
  LOOP
    INSERT INTO cus_address_detail_key_line (key_line_id, master_customer_id, sub_customer_id, cus_address_id, address_type_code, addoper)
    SELECT min(n), r.master_customer_id, r.sub_customer_id, r.cus_address_id, r.address_type_code, 'ACS'
    FROM generate_series(1::bigint, (SELECT count(*) + 1 FROM cus_address_detail_key_line)) n
    WHERE NOT EXISTS (SELECT 1 FROM cus_address_detail_key_line k WHERE k.key_line_id = n);
  END LOOP;
  pn_Err_Code := 0;
  pv_Err_Msg := '';
END $$;

-- The views of the business objects' view schemas, over the tables their columns come from.
-- Fundraising credits: each credit with its date as order_date and its amount as base_total_amount.
CREATE VIEW fnd_credit_vw AS
  SELECT cr.fnd_credit_id, cr.org_id, cr.org_unit_id, cr.master_customer_id, cr.sub_customer_id, cr.solicitor_mast_cust,
    cr.solicitor_sub_cust, cr.campaign, cr.fund, cr.appeal, cr.product_type_code, cr.txn_date AS order_date,
    cr.credit_amount AS base_total_amount
  FROM fnd_credit cr;
-- A prize's options, by the prize's id.
CREATE VIEW fnd_prize_option AS
  SELECT o.fnd_event_prize_id AS fnd_prize_id, o.prize_option_code AS option_code, o.prize_option_description AS option_description
  FROM fnd_event_prize_option o;
-- The order lines' receipts (type 1), transfers (2), refunds (3) and write-offs (5), each as the
-- amount it takes off the line, and the line's scheduled payments not yet processed.
CREATE VIEW order_far_detail_vw AS
  SELECT d.order_no, d.order_line_no,
    COALESCE(-SUM(t.base_amount) FILTER (WHERE t.txn_type_code = '1'), 0)::numeric(18,4) AS base_paid_amount,
    COALESCE(-SUM(t.base_amount) FILTER (WHERE t.txn_type_code = '2'), 0)::numeric(18,4) AS base_transfer_amount,
    COALESCE(-SUM(t.base_amount) FILTER (WHERE t.txn_type_code = '3'), 0)::numeric(18,4) AS base_refund_amount,
    COALESCE(-SUM(t.base_amount) FILTER (WHERE t.txn_type_code = '5'), 0)::numeric(18,4) AS base_writeoff_amount,
    (SELECT COALESCE(SUM(s.due_amount), 0) FROM order_payment_schedule s WHERE s.order_no = d.order_no AND s.order_line_no = d.order_line_no
      AND s.process_date IS NULL)::numeric(18,4) AS future_payment
  FROM order_detail d LEFT JOIN far_txn t ON t.order_no = d.order_no AND t.order_line_no = d.order_line_no
  GROUP BY d.order_no, d.order_line_no;
-- The credit card profiles the order lines of each organization unit are paid with.
CREATE VIEW cus_order_credit_card_profile_vw AS
  SELECT DISTINCT d.org_id, d.org_unit_id, p.master_customer_id, p.sub_customer_id, p.cus_credit_card_profile_id, p.cc_reference
  FROM order_detail_cc_info x JOIN order_detail d ON d.order_no = x.order_no AND d.order_line_no = x.order_line_no
  JOIN cus_credit_card_profile p ON p.cus_credit_card_profile_id = x.cus_credit_card_profile_id;
-- The order lines a shipping run (INV620) works on, with their order's bill-to customer.
CREATE VIEW inv620_vw AS
  SELECT d.*, o.bill_master_customer_id, o.bill_sub_customer_id
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no;
-- An individual's primary employer: the individual's relationships flagged primary employer, the
-- employee as link_master_id/link_sub_id, the employer as master_customer_id/sub_customer_id.
CREATE VIEW cus_primary_employment_vw AS
  SELECT r.master_customer_id AS link_master_id, r.sub_customer_id AS link_sub_id, e.master_customer_id,
    e.sub_customer_id, e.label_name, r.begin_date AS employment_begin_date, r.end_date AS employment_end_date
  FROM cus_relationship r JOIN customer e ON e.master_customer_id = r.related_master_customer_id AND e.sub_customer_id = r.related_sub_customer_id
  JOIN customer i ON i.master_customer_id = r.master_customer_id AND i.sub_customer_id = r.sub_customer_id AND i.record_type = 'I'
  WHERE r.primary_employer_flag = 'Y' AND COALESCE(r.active_flag, 'Y') = 'Y';
-- Customers: the customer, its addresses (cus_address_detail to cus_address), household, coupons and cards.
-- An address label is the formatted detail, which ends in a new line, then the formatted address.
CREATE VIEW cus_formatted_address_vw AS
  SELECT a.master_customer_id AS adr_owner_mast_cust, a.sub_customer_id::citext AS adr_owner_sub_cust,
    d.cus_address_id, d.company_name, d.attention_line, d.personal_line, d.job_title, d.mail_stop, a.address_1,
    a.address_2, a.address_3, a.address_4, a.city, a.state, a.postal_code, a.country_code, a.country_descr,
    concat_ws(', ', a.city, a.state)::citext AS short_address,
    concat(d.formatted_detail, a.formatted_address)::citext AS address_label,
    d.formatted_detail AS formatted_detailinternal, d.formatted_detail AS formatted_detailexternal,
    d.formatted_detail AS formatted_detaildirexternal, a.formatted_address AS formatted_addressinternal,
    a.formatted_address AS formatted_addressexternal, a.formatted_address AS formatted_addressdirexternal,
    a.postal_carrier_route, a.postal_delivery_point, a.county, a.congressional_district, a.school_district,
    a.commission_district, a.ward_district, a.assembly_district, d.ap_flag, d.ship_to_flag, d.bill_to_flag,
    d.directory_flag AS adr_directory_flag, d.confidential_flag AS adr_confidential_flag,
    d.directory_priority::citext AS adr_directory_priority, d.address_status_code AS adr_status_code,
    d.address_status_change_date AS adr_status_change_date, d.recur_flag, d.seasonal_start_date,
    d.seasonal_end_date, d.one_time_use_flag, d.one_time_use_order_no, d.master_customer_id, d.sub_customer_id,
    c.org_id AS cus_org_id, c.org_unit_id AS cus_org_unit_id, c.record_type, c.search_name, c.label_name,
    c.name_prefix, c.first_name, c.middle_name, c.last_name, c.name_suffix, c.name_credentials, c.nickname,
    c.formal_salutation, c.informal_salutation, c.customer_status_date, c.allow_fax_flag, c.allow_email_flag,
    c.allow_phone_flag, c.allow_label_sales_flag, c.allow_solicitation_flag, c.allow_internal_mail_flag,
    c.solicitation_removal_date, c.can_place_order_flag, c.bill_primary_account_flag,
    c.bill_primary_employer_flag, c.taxable_flag, c.federal_tax_id, c.vat_id, c.tax_exempt_id, c.ssn,
    c.birth_date, c.primary_job_title, c.foundation_flag, c.fnd_matching_flag, c.fnd_matching_percent,
    c.fnd_matching_limit::numeric(18,4) AS fnd_matching_limit, c.enforce_com_struct_flag, c.not_a_duplicate_flag,
    c.merged_to_mast_cust, c.merged_to_sub_cust, c.exhibitor_flag, c.vip_committee_priority, c.primary_phone,
    c.primary_fax, c.primary_email_address, c.primary_url, c.home_phone, c.work_phone,
    c.publish_primary_phone_flag, c.publish_primary_fax_flag, c.publish_primary_email_flag,
    c.publish_home_phone_flag, c.publish_work_phone_flag, c.default_language_code, c.image_id, c.last_first_name,
    c.last_first_name AS last_first_full_name,
    (c.master_customer_id || '-' || c.sub_customer_id)::citext AS cusmastsubid,
    (ltrim(c.master_customer_id, '0') || '-' || c.sub_customer_id)::citext AS cusmastsubidnozeros,
    ('(' || ltrim(c.master_customer_id, '0') || '-' || c.sub_customer_id || ')')::citext AS cusmastsubidnozerosparen,
    NULL::citext AS customerclassstatuscaption, date_part('year', age(c.birth_date))::integer AS age,
    NULL::citext AS age_classification, c.primary_phone AS primaryphone_internal,
    NULL::citext AS primaryphone_internalcaption, c.primary_phone AS primaryphone_external,
    NULL::citext AS primaryphone_externalcaption, NULL::citext AS email_internalcaption,
    c.primary_email_address AS email_external, NULL::citext AS email_externalcaption,
    NULL::citext AS fax_internalcaption, c.primary_fax AS fax_external, NULL::citext AS fax_externalcaption,
    NULL::citext AS web_caption, c.home_phone AS home_phnotpriminternal,
    NULL::citext AS home_phnotprimintcaption, NULL::citext AS home_phinternalcaption,
    c.home_phone AS home_phnotprimexternal, NULL::citext AS home_phnotprimextcaption,
    NULL::citext AS home_phexternalcaption, c.work_phone AS work_phnotpriminternal,
    NULL::citext AS work_phnotprimintcaption, NULL::citext AS work_phinternalcaption,
    c.work_phone AS work_phnotprimexternal, NULL::citext AS work_phnotprimextcaption,
    NULL::citext AS work_phexternalcaption, c.addoper, c.adddate, c.modoper, c.moddate, d.address_type_code,
    d.address_status_code, a.postal_override_code, a.postal_error_code, c.customer_class_code,
    c.customer_status_code, c.gender_code, c.ethnicity_code, c.annual_income_range_code, c.job_function_code,
    c.revenue_range_code, c.staff_range_code, c.list_code, c.primary_phone_location_code,
    c.primary_fax_location_code, c.primary_email_location_code, c.preferred_comm_method_code
  FROM cus_address_detail d JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  JOIN customer c ON c.master_customer_id = d.master_customer_id AND c.sub_customer_id = d.sub_customer_id;
-- A customer of no organization (org_id NULL) shows in every organization unit, here, in customer_dup_vw
-- and in the credit card views.
CREATE VIEW cus_primary_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id,
    (c.master_customer_id || '-' || c.sub_customer_id)::citext AS cusmastsubid, c.record_type,
    c.label_name AS customer_label_name, c.search_name, c.name_prefix, c.first_name, c.middle_name, c.last_name,
    c.name_suffix, c.name_credentials, c.nickname, c.formal_salutation, c.informal_salutation, c.allow_fax_flag,
    c.allow_email_flag, c.allow_phone_flag, c.allow_label_sales_flag, c.allow_solicitation_flag,
    c.allow_internal_mail_flag, c.taxable_flag, c.federal_tax_id, c.vat_id, c.tax_exempt_id, c.ssn, c.birth_date,
    c.foundation_flag, c.fnd_matching_flag, c.fnd_matching_percent,
    c.fnd_matching_limit::numeric(18,4) AS fnd_matching_limit, c.can_place_order_flag, c.home_phone,
    c.work_phone, c.primary_phone, c.primary_fax, c.primary_email_address, c.primary_url,
    c.bill_primary_employer_flag, c.last_first_name, d.label_name, d.cus_address_id,
    COALESCE(d.formatted_detail, '')::citext AS formatted_detail, d.company_name, d.job_title, d.mail_stop,
    d.attention_line, d.personal_line, d.ship_to_flag, d.bill_to_flag, d.confidential_flag, d.one_time_use_flag,
    a.address_1, a.address_2, a.address_3, a.address_4, a.city, a.state, a.postal_code, a.country_code,
    a.country_descr, a.county, a.formatted_address,
    concat(d.formatted_detail, a.formatted_address)::citext AS address_label,
    concat_ws(E'\n', a.formatted_address, NULLIF(d.formatted_detail, ''))::citext AS address_label_reversed,
    'Y'::citext AS display_address_detail_first_flag, u.org_id, u.org_unit_id, c.customer_class_code,
    c.customer_status_code, c.gender_code, c.ethnicity_code, c.annual_income_range_code, c.job_function_code,
    c.revenue_range_code, c.staff_range_code, c.primary_phone_location_code, d.address_type_code,
    d.address_status_code
  FROM customer c JOIN app_org_unit u ON u.org_id = COALESCE(c.org_id, u.org_id) AND u.org_unit_id = COALESCE(c.org_unit_id, u.org_unit_id)
  JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
  JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW cus_primary_search_group_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.search_name, c.label_name, c.last_name, c.last_first_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.primary_url, c.primary_search_group, a.city,
    a.state, a.postal_code, d.cus_address_id, c.customer_class_code, c.customer_status_code, a.country_code
  FROM customer c
  JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
  JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW cus_address_vw AS
  SELECT d.master_customer_id, d.sub_customer_id, d.cus_address_id, d.priority_seq, d.label_name, d.company_name,
    d.attention_line, d.personal_line, d.job_title, d.mail_stop,
    concat(d.formatted_detail, a.formatted_address)::citext AS address_label,
    COALESCE(d.formatted_detail, '')::citext AS formatted_detail, a.formatted_address, d.ap_flag, d.ship_to_flag,
    d.bill_to_flag, d.directory_flag, d.confidential_flag,
    COALESCE(d.directory_priority, 0)::numeric(18,4) AS directory_priority, d.address_status_change_date,
    d.recur_flag, d.seasonal_start_date, d.seasonal_end_date, d.one_time_use_flag, d.one_time_use_order_no,
    a.address_1, a.address_2, a.address_3, a.address_4, a.city, a.state, a.postal_code, a.country_code,
    a.country_descr, a.county, a.postal_carrier_route, a.postal_delivery_point, a.congressional_district,
    a.school_district, a.commission_district, a.ward_district, a.assembly_district,
    a.master_customer_id AS owner_mast_cust, a.sub_customer_id::citext AS owner_sub_cust,
    d.web_mobile_directory_flag, a.formatted_city_state_postal, d.address_type_code, d.address_status_code,
    a.postal_override_code, a.postal_error_code, k.key_line_id, k.current_key_line_id
  FROM cus_address_detail d JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  LEFT JOIN LATERAL (SELECT min(x.key_line_id) AS key_line_id, max(x.key_line_id) AS current_key_line_id FROM cus_address_detail_key_line x
    WHERE x.master_customer_id = d.master_customer_id AND x.sub_customer_id = d.sub_customer_id AND x.cus_address_id = d.cus_address_id
      AND x.address_type_code = d.address_type_code) k ON true;
CREATE VIEW customer_dup_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, u.org_id, u.org_unit_id, c.last_first_name, c.record_type
  FROM customer c JOIN app_org_unit u ON u.org_id = COALESCE(c.org_id, u.org_id) AND u.org_unit_id = COALESCE(c.org_unit_id, u.org_unit_id);
CREATE VIEW cus_status_vw AS
  SELECT c.master_customer_id, c.sub_customer_id,
    CASE WHEN c.customer_status_code = 'ACTIVE' THEN 'Y' ELSE 'N' END::citext AS active_flag
  FROM customer c;
CREATE VIEW cus_segment_member_vw AS
  SELECT s.org_id, s.org_unit_id, s.master_customer_id, s.sub_customer_id, s.segment_qualifier1, s.segment_qualifier2,
    COALESCE((SELECT max(x.segment_descr) FROM customer x WHERE x.segment_rule_code = s.segment_rule_code AND x.segment_qualifier1 = s.segment_qualifier1 AND x.segment_qualifier2 IS NOT DISTINCT FROM s.segment_qualifier2), s.segment_qualifier1)::citext AS segment_descr,
    s.segment_rule_code
  FROM cus_segment_member s;
CREATE VIEW cus_segments_vw AS
  SELECT c.org_id, c.org_unit_id, c.segment_qualifier1, c.segment_qualifier2, c.segment_descr, c.segment_rule_code
  FROM customer c WHERE c.segment_rule_code IS NOT NULL;
CREATE VIEW cus_activity_vw AS
  SELECT x.cus_activity_id, x.org_id, x.org_unit_id, x.master_customer_id, x.sub_customer_id, x.order_no,
    x.order_line_no, x.activity_date, x.activity_text, x.address_label, x.person_contacted, x.resolved_flag,
    x.reference_mast_cust, x.reference_sub_cust, x.followup_date, x.followup_action_date, x.parent_activity_id,
    x.comments, x.market_code, x.list_code, x.prospect_id, x.detail_display_flag, x.addoper, x.adddate,
    x.modoper, x.moddate, x.concurrency_id, x.employer_mast_cust, x.employer_sub_cust, x.bill_master_customer_id,
    x.bill_sub_customer_id, x.parent_product, x.product_code, x.base_total_amount, x.private_contact_flag,
    x.order_qty, x.letter_id, x.key_code, x.com_committee_member_id, x.committee_term_begin_date,
    x.committee_term_end_date, x.representing_mast_cust, x.representing_sub_cust, x.resolved_date,
    x.cus_activity_msg_id, x.plan_id, x.abs_submission_id, x.nts_sent_message_unique_id, x.outlook_activity_id,
    x.outlook_conversation_id, x.fnd_prospect_moves_plan_id, x.fnd_prospect_moves_plan_task_name,
    x.fnd_appeal_activity_id, x.resolution, x.on_behalf_mast_cust, x.on_behalf_sub_cust, c.last_first_name,
    c.label_name, c.search_name,
    (SELECT count(*) FROM cus_activity y WHERE y.parent_activity_id = x.cus_activity_id)::integer AS child_count,
    x.email_header, x.email_file,
    CASE WHEN x.parent_activity_id IS NULL THEN 'Y' ELSE 'N' END::citext AS parent_activity_flag,
    NULL::citext AS contact_tracking_flag, NULL::citext AS anonymous_flag, x.mkt800_email_message_code,
    x.call_type_code, x.call_topic_code, x.call_topic_subcode, x.customer_class_code, x.customer_status_code,
    x.rate_structure, x.rate_code, x.activity_code, x.activity_subcode, x.committee_position_code,
    x.committee_position_subcode, x.staff_user_id, x.subsystem, x.author_role_code, x.campaign, x.fund, x.appeal,
    x.appeal_activity_code
  FROM cus_activity x LEFT JOIN customer c ON c.master_customer_id = x.master_customer_id AND c.sub_customer_id = x.sub_customer_id;
CREATE VIEW cus_appearance_vw AS
  SELECT 'PRODUCT_RELATED_CUSTOMER'::citext AS table_name, r.master_customer_id, r.sub_customer_id, r.evaluation,
    r.product_id, p.parent_product, p.product_code, p.long_name, m.start_date, m.start_date AS start_time,
    r.abstract_id, r.presentation_title AS title, r.start_time_offset, r.duration, r.cusrelation_code,
    p.product_class_code, r.grade_code, r.relation_status_code, r.abstract_version_code
  FROM product_related_customer r JOIN product p ON p.product_id = r.product_id
  LEFT JOIN mtg_product m ON m.product_id = r.product_id;
CREATE VIEW cus_product_relationships_vw AS
  SELECT r.product_id, p.parent_product, p.short_name, r.subsystem, p.product_code, r.master_customer_id,
    r.sub_customer_id, r.evaluation, p.org_id, p.org_unit_id, r.cusrelation_code, r.relation_status_code,
    r.grade_code
  FROM product_related_customer r JOIN product p ON p.product_id = r.product_id;
CREATE VIEW cus_household_vw AS
  SELECT m.master_customer_id, m.sub_customer_id, m.begin_date, m.end_date, m.cus_household_id, h.household_name,
    NULL::citext AS mkt800_email_message_code, NULL::citext AS household_only_flag, m.household_role_code,
    h.household_class_code
  FROM cus_hh_member m JOIN cus_household h ON h.cus_household_id = m.cus_household_id;
CREATE VIEW cus_comment_hh_member_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id, c.last_first_name, x.org_id, x.org_unit_id, m.master_customer_id,
    m.sub_customer_id, x.comments, x.addoper AS usernamewithid, x.adddate, x.cus_comment_id, x.addoper,
    x.comment_type_code
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_comment x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id;
CREATE VIEW cus_demographic_hh_member_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id, c.last_first_name, m.master_customer_id, m.sub_customer_id,
    x.user_d1, x.user_d2, x.user_n1::numeric(18,4) AS user_n1, x.comments, x.cus_demographic_id,
    x.demographic_code, x.demographic_subcode
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_demographic x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id;
CREATE VIEW cus_related_doc_hh_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id, c.last_first_name, x.cus_related_doc_id, m.master_customer_id,
    m.sub_customer_id, x.related_doc_descr, x.related_doc_path, x.related_doc_date, x.comments,
    x.related_doc_year, x.related_doc_code, x.related_doc_subcode
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_related_doc x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id;
CREATE VIEW cus_roles_hh_member_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id, c.last_first_name, x.org_id, x.org_unit_id, m.master_customer_id,
    m.sub_customer_id, x.display_order, x.primary_flag, x.begin_date, x.end_date, x.active_flag, x.comments,
    x.cus_constituent_role_id, x.constituent_role_code
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_constituent_role x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id;
CREATE VIEW cus_opt_in_hh_member_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id, c.last_first_name, x.org_id, x.org_unit_id, m.master_customer_id,
    m.sub_customer_id, x.option_short_name, x.option_short_subname, x.option_descr, x.opted_in_flag,
    x.opted_in_date, x.opt_in_expiration_date, x.opted_out_date, x.comments,
    x.preferred_communication_method_code AS delivery_method_code, x.cus_opt_in_id,
    NULL::citext AS delivery_method_full_formatted_address, x.option_type_code, x.opt_out_reason_code
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_opt_in x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id;
CREATE VIEW cus_volunteer_service_history_hh_member_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id, c.last_first_name, x.cus_volunteer_service_history_id, x.org_id,
    x.org_unit_id, m.master_customer_id, m.sub_customer_id, x.service_start_date, x.service_end_date, x.comments,
    x.volunteer_type_code, x.volunteer_class_code, x.security_level_code, x.volunteer_level_code,
    x.termination_reason_code, x.volunteer_service_source_code
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_volunteer_service_history x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id;
CREATE VIEW cus_hh_member_relationship_vw AS
  SELECT m.cus_household_id, m.cus_hh_member_id::citext AS cus_hh_member_id, m.master_customer_id,
    m.sub_customer_id::citext AS sub_customer_id, c.last_first_name,
    x.cus_relationship_id::citext AS cus_relationship_id,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = 'CUS' AND ac.type = 'RELATIONSHIP_TYPE' AND ac.code = x.relationship_type)::citext AS relationship_type_descr,
    k.relationship_code_descr, k.reciprocal_code_descr, x.related_name, x.begin_date, x.end_date, x.active_flag,
    x.relationship_code, x.reciprocal_code, x.relationship_type
  FROM cus_hh_member m JOIN customer c ON c.master_customer_id = m.master_customer_id AND c.sub_customer_id = m.sub_customer_id
  JOIN cus_relationship x ON x.master_customer_id = m.master_customer_id AND x.sub_customer_id = m.sub_customer_id
  JOIN cus_relationship_code k ON k.relationship_type = x.relationship_type AND k.relationship_code = x.relationship_code;
CREATE VIEW cus_employee_search_by_company_vw AS
  SELECT er.master_customer_id AS employer_master_customer_id, er.sub_customer_id AS employer_sub_customer_id,
    er.search_name AS employer_search_name, er.label_name AS employer_label_name,
    er.name_prefix AS employer_name_prefix, er.first_name AS employer_first_name,
    er.middle_name AS employer_middle_name, er.last_name AS employer_last_name,
    er.name_suffix AS employer_name_suffix, er.name_credentials AS employer_name_credentials,
    er.nickname AS employer_nickname, er.formal_salutation AS employer_formal_salutation,
    er.informal_salutation AS employer_informal_salutation,
    er.customer_status_date AS employer_customer_status_date, er.record_type AS employer_record_type,
    er.primary_phone AS employer_primary_phone, er.primary_url AS employer_primary_url, a.city AS employer_city,
    a.state AS employer_state, a.postal_code AS employer_postal_code, a.country_code AS employer_country_code,
    e.master_customer_id AS employee_master_customer_id, e.sub_customer_id AS employee_sub_customer_id,
    e.search_name AS employee_search_name, e.label_name AS employee_label_name,
    e.name_prefix AS employee_name_prefix, e.first_name AS employee_first_name,
    e.middle_name AS employee_middle_name, e.last_name AS employee_last_name,
    e.name_suffix AS employee_name_suffix, e.name_credentials AS employee_name_credentials,
    e.nickname AS employee_nickname, e.formal_salutation AS employee_formal_salutation,
    e.informal_salutation AS employee_informal_salutation, e.primary_job_title AS employee_primary_job_title,
    e.customer_status_date AS employee_customer_status_date, e.record_type AS employee_record_type,
    r.reciprocal_code AS employee_reciprocal_code, r.primary_employer_flag,
    r.begin_date AS employment_begin_date, r.end_date AS employment_end_date,
    r.active_flag AS current_employment_flag, e.primary_search_group AS employee_primary_search_group,
    er.primary_search_group AS employer_primary_search_group,
    er.customer_class_code AS employer_customer_class_code,
    er.customer_status_code AS employer_customer_status_code, e.job_function_code AS employee_job_function_code,
    e.customer_class_code AS employee_customer_class_code, e.customer_status_code AS employee_customer_status_code
  FROM cus_relationship r
  JOIN customer e ON e.master_customer_id = r.master_customer_id AND e.sub_customer_id = r.sub_customer_id
  JOIN customer er ON er.master_customer_id = r.related_master_customer_id AND er.sub_customer_id = r.related_sub_customer_id
  LEFT JOIN cus_address_detail d ON d.master_customer_id = er.master_customer_id AND d.sub_customer_id = er.sub_customer_id AND d.priority_seq = 0
  LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE r.relationship_type = 'EMPLOYMENT' AND e.record_type = 'I';
CREATE VIEW cus_facility_search_vw AS
  SELECT f.facility_mast_cust, f.facility_sub_cust, fc.search_name AS facility_search_name, a.city,
    f.active_flag AS status, cc.search_name AS contact_search_name, f.contact_mast_cust, f.contact_sub_cust,
    fc.label_name AS facility_label_name, cc.last_first_name AS contact_last_first_name, a.state,
    a.country_code AS country
  FROM cus_facility f
  JOIN customer fc ON fc.master_customer_id = f.facility_mast_cust AND fc.sub_customer_id = f.facility_sub_cust
  LEFT JOIN customer cc ON cc.master_customer_id = f.contact_mast_cust AND cc.sub_customer_id = f.contact_sub_cust
  LEFT JOIN cus_address_detail d ON d.master_customer_id = fc.master_customer_id AND d.sub_customer_id = fc.sub_customer_id AND d.priority_seq = 0
  LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW cus_job_assignment_vw AS
  SELECT j.vol_customer_job_assignment_id, v.job_location, v.job_start_date, v.job_end_date, e.event_descr,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = 'VOL' AND ac.type = 'ASSIGNMENT_STATUS' AND ac.code = j.assignment_status_code)::citext AS assignment_status_descr,
    v.job_descr, j.monday_flag AS mon, j.tuesday_flag AS tue, j.wednesday_flag AS wed, j.thursday_flag AS thu,
    j.friday_flag AS fri, j.saturday_flag AS sat, j.sunday_flag AS sun, j.fulfilling_job_percentage,
    j.master_customer_id, j.sub_customer_id, j.vol_event_id, j.org_id, j.org_unit_id, j.job_assignment_comments,
    j.vol_event_job_id, v.event_code, j.job_code, v.job_category_code, j.assignment_status_code,
    v.volunteer_level_code
  FROM cus_volunteer_job_assignment j JOIN vol_event_job v ON v.vol_event_job_id = j.vol_event_job_id
  JOIN vol_event e ON e.vol_event_id = j.vol_event_id;
CREATE VIEW cus_meeting_info_vw AS
  SELECT d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.product_id, d.ship_master_customer_id,
    d.ship_sub_customer_id, p.short_name, p.product_url, m.start_date, a.state AS facility_state,
    a.city AS facility_city, m.location, m.end_date, w.ecommerce_flag AS web_enabled_flag, w.ecommerce_end_date,
    d.org_id, d.org_unit_id, m.time_zone_code
  FROM order_detail d JOIN mtg_product m ON m.product_id = d.product_id JOIN product p ON p.product_id = d.product_id
  LEFT JOIN web_product_info w ON w.product_id = d.product_id
  LEFT JOIN cus_address_detail fd ON fd.master_customer_id = m.facility_mast_cust AND fd.sub_customer_id = m.facility_sub_cust AND fd.priority_seq = 0
  LEFT JOIN cus_address a ON a.cus_address_id = fd.cus_address_id;
CREATE VIEW cus_subscription_info_vw AS
  SELECT d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.product_id, d.org_id, d.org_unit_id,
    d.ship_master_customer_id, d.ship_sub_customer_id, d.cycle_begin_date, d.cycle_end_date, d.subsystem,
    p.short_name, s.digital_edition_flag, s.print_edition_flag, NULL::timestamp AS opted_out_date,
    NULL::citext AS digital_delivery_email, d.product_id AS sub_product_id, 'N'::citext AS proforma_exists_flag,
    'N'::citext AS alternate_product_exists_flag, d.fulfill_status_code, d.line_status_code
  FROM order_detail d JOIN product p ON p.product_id = d.product_id LEFT JOIN sub_product s ON s.product_id = d.product_id
  WHERE d.subsystem = 'SUB';
CREATE VIEW cus_subgroup_member_vw AS
  SELECT b.subgroup_mast_cust, b.subgroup_sub_cust, d.ship_master_customer_id, d.ship_sub_customer_id, d.order_no,
    d.order_line_no::numeric(18,4) AS order_line_no, d.cycle_begin_date, d.cycle_end_date, c.label_name,
    c.last_first_name, d.line_status_code
  FROM order_detail d JOIN mbr_product b ON b.product_id = d.product_id
  JOIN customer c ON c.master_customer_id = d.ship_master_customer_id AND c.sub_customer_id = d.ship_sub_customer_id
  WHERE b.subgroup_mast_cust IS NOT NULL;
CREATE VIEW cus_coupon_vw AS
  SELECT cc.coupon_code, o.description, cc.status_code AS status, o.value_amount::citext AS amount,
    o.value_pct::citext AS percentage, o.instructions, o.subsystem, o.parent_product, o.product_code,
    cc.master_customer_id, cc.sub_customer_id, cc.target_order_no,
    cc.target_order_line_no::citext AS target_line_no, cc.expiration_date, o.coupon_scope_rule_code,
    o.product_type
  FROM cus_coupon cc JOIN ord_coupon o ON o.org_id = cc.org_id AND o.org_unit_id = cc.org_unit_id AND o.coupon_code = cc.coupon_code;
CREATE VIEW cus_coupon_with_amount_vw AS
  SELECT cc.coupon_id::citext AS coupon_id, cc.coupon_code, cc.master_customer_id,
    cc.sub_customer_id::citext AS sub_customer_id, cc.original_order_no, cc.original_order_line_no,
    cc.target_order_no, cc.target_order_line_no, cc.status_date, cc.expiration_date,
    o.value_pct::citext AS value_pct, o.value_amount, o.description, cc.adddate AS earned_date,
    CASE WHEN cc.target_order_no IS NOT NULL THEN cc.status_date END::timestamp AS consumed_date, cc.status_code,
    o.value_rule_code, o.order_scope_rule_code
  FROM cus_coupon cc JOIN ord_coupon o ON o.org_id = cc.org_id AND o.org_unit_id = cc.org_unit_id AND o.coupon_code = cc.coupon_code;
CREATE VIEW cus_bank_account_chooser_vw AS
  SELECT e.cus_eft_info_id, e.master_customer_id, e.sub_customer_id, c.last_first_name, e.bank_name,
    right(e.bank_account_number, 4)::citext AS last_4_digitbank_account_number, e.bank_account_status_date,
    e.end_date, e.account_type_code, e.bank_account_status_code
  FROM cus_eft_info e JOIN customer c ON c.master_customer_id = e.master_customer_id AND c.sub_customer_id = e.sub_customer_id;
CREATE VIEW cus_order_credit_card_vw AS
  SELECT u.org_id, u.org_unit_id, p.master_customer_id, p.sub_customer_id, p.cus_credit_card_profile_id,
    p.profile_date, p.merchant_id, p.cc_reference, p.cc_expiration_date, p.partial_cc_acct_no, p.cc_name,
    p.cc_address_1, p.cc_city, p.cc_state, p.cc_postal_code, p.cc_country_code, p.cc_start_date,
    p.cc_issuer_no::integer AS cc_issuer_no, p.card_type_code AS credit_card_type,
    CASE WHEN EXISTS (SELECT 1 FROM far_receipt x WHERE x.master_customer_id = p.master_customer_id AND x.sub_customer_id = p.sub_customer_id AND x.cc_reference = p.cc_reference) THEN 'Y' ELSE 'N' END::citext AS used_in_order,
    CASE WHEN p.cc_expiration_date >= date_trunc('month', LOCALTIMESTAMP) THEN 'Y' ELSE 'N' END::citext AS valid_flag,
    t.descr AS receipt_type_description, p.payment_handler, t.receipt_type_code
  FROM cus_credit_card_profile p JOIN customer c ON c.master_customer_id = p.master_customer_id AND c.sub_customer_id = p.sub_customer_id
  JOIN app_org_unit u ON u.org_id = COALESCE(c.org_id, u.org_id) AND u.org_unit_id = COALESCE(c.org_unit_id, u.org_unit_id)
  JOIN far_receipt_type t ON t.org_id = u.org_id AND t.org_unit_id = u.org_unit_id AND t.credit_card_type_code = p.card_type_code;
CREATE VIEW cus_order_credit_card_detail_vw AS
  SELECT u.org_id, u.org_unit_id, p.master_customer_id, p.sub_customer_id, p.cus_credit_card_profile_id,
    p.profile_date, p.merchant_id, p.cc_reference, p.cc_expiration_date, p.partial_cc_acct_no, p.cc_name,
    p.cc_address_1, p.cc_city, p.cc_state, p.cc_postal_code, p.cc_country_code, p.cc_start_date,
    p.cc_issuer_no::integer AS cc_issuer_no, p.prepaid_card_flag, p.affluence_indicator_code,
    p.cardholder_type_code, p.source_country_code,
    CASE WHEN EXISTS (SELECT 1 FROM far_receipt x WHERE x.master_customer_id = p.master_customer_id AND x.sub_customer_id = p.sub_customer_id AND x.cc_reference = p.cc_reference) THEN 'Y' ELSE 'N' END::citext AS used_in_order,
    CASE WHEN p.cc_expiration_date >= date_trunc('month', LOCALTIMESTAMP) THEN 'Y' ELSE 'N' END::citext AS valid_flag,
    to_char(p.cc_expiration_date, 'MM/YY')::citext AS exp_date, p.payment_handler, t.receipt_type_code
  FROM cus_credit_card_profile p JOIN customer c ON c.master_customer_id = p.master_customer_id AND c.sub_customer_id = p.sub_customer_id
  JOIN app_org_unit u ON u.org_id = COALESCE(c.org_id, u.org_id) AND u.org_unit_id = COALESCE(c.org_unit_id, u.org_unit_id)
  JOIN far_receipt_type t ON t.org_id = u.org_id AND t.org_unit_id = u.org_unit_id AND t.credit_card_type_code = p.card_type_code;
CREATE VIEW cus_order_batch_credit_card_vw AS
  SELECT r.org_id, r.org_unit_id, p.master_customer_id, p.sub_customer_id, r.batch, p.cus_credit_card_profile_id,
    p.profile_date, p.merchant_id, p.cc_reference, p.cc_expiration_date, p.partial_cc_acct_no, p.cc_name,
    p.cc_address_1, p.cc_city, p.cc_state, p.cc_postal_code, p.cc_country_code, p.cc_start_date, p.cc_issuer_no,
    p.card_type_code AS credit_card_type,
    CASE WHEN EXISTS (SELECT 1 FROM far_receipt x WHERE x.master_customer_id = p.master_customer_id AND x.sub_customer_id = p.sub_customer_id AND x.cc_reference = p.cc_reference) THEN 'Y' ELSE 'N' END::citext AS used_in_order,
    r.currency_code, to_char(p.cc_expiration_date, 'MM/YY')::citext AS exp_date,
    t.descr AS receipt_type_description, p.payment_handler, r.receipt_type_code
  FROM cus_credit_card_profile p
  JOIN far_receipt r ON r.master_customer_id = p.master_customer_id AND r.sub_customer_id = p.sub_customer_id AND r.cc_reference = p.cc_reference
  LEFT JOIN far_receipt_type t ON t.org_id = r.org_id AND t.org_unit_id = r.org_unit_id AND t.receipt_type_code = r.receipt_type_code;
CREATE VIEW cus_order_batch_detail_credit_card_vw AS
  SELECT r.org_id, r.org_unit_id, p.master_customer_id, p.sub_customer_id, r.batch, p.cus_credit_card_profile_id,
    p.profile_date, p.merchant_id, p.cc_reference, p.cc_expiration_date, p.partial_cc_acct_no, p.cc_name,
    p.cc_address_1, p.cc_city, p.cc_state, p.cc_postal_code, p.cc_country_code, p.cc_start_date,
    p.cc_issuer_no::integer AS cc_issuer_no, to_char(p.cc_expiration_date, 'MM/YY')::citext AS exp_date,
    p.payment_handler, r.receipt_type_code
  FROM cus_credit_card_profile p
  JOIN far_receipt r ON r.master_customer_id = p.master_customer_id AND r.sub_customer_id = p.sub_customer_id AND r.cc_reference = p.cc_reference;

-- Orders: order lines with their order, product and customers; a balance is the sum of the line's far_txn.
CREATE VIEW ord_order_detail_info_vw AS
  SELECT d.org_id, d.org_unit_id, d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.batch,
    d.base_total_amount,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.bill_master_customer_id AND lc.sub_customer_id = o.bill_sub_customer_id)::citext AS bill_to_label_name,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS ship_to_label_name,
    d.description, d.order_date, d.pay_priority::numeric(18,4) AS pay_priority, d.order_qty, d.invoice_no,
    d.invoice_date, d.product_id, d.parent_product, d.product_code, d.actual_total_amount, d.subsystem,
    o.bill_master_customer_id, o.bill_sub_customer_id, d.ship_master_customer_id, d.ship_sub_customer_id,
    p.short_name, d.line_status_code, d.currency_code
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no
  JOIN product p ON p.product_id = d.product_id;
CREATE VIEW ord_batch_order_detail_vw AS
  SELECT d.batch, d.org_id, d.org_unit_id, d.order_no, d.order_line_no::numeric(18,4) AS order_line_no,
    d.base_total_amount,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.bill_master_customer_id AND lc.sub_customer_id = o.bill_sub_customer_id)::citext AS bill_to_label_name,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS ship_to_label_name,
    p.short_name
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no
  JOIN product p ON p.product_id = d.product_id;
CREATE VIEW ord_order_history_vw AS
  SELECT d.order_date, d.parent_product, d.product_code, d.subsystem, p.short_name, d.order_no,
    d.order_line_no::numeric(18,4) AS order_line_no, d.actual_total_amount,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS open_balance,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS bal_less_def_rcpt,
    o.bill_master_customer_id, o.bill_sub_customer_id, d.ship_master_customer_id, d.ship_sub_customer_id,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'LINE_STATUS' AND ac.code = d.line_status_code)::citext AS line_status_desc,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'FULFILL_STATUS' AND ac.code = d.fulfill_status_code)::citext AS fulfill_status_desc,
    d.invoice_no, d.org_id, d.org_unit_id, d.fulfill_status_code, d.line_status_code, o.order_status_code,
    d.product_id, d.cycle_begin_date,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS label_name,
    o.adv_contract_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.bill_master_customer_id AND lc.sub_customer_id = o.bill_sub_customer_id)::citext AS bill_label_name,
    d.rate_structure, d.rate_code, p.donation_flag, d.issues_archived_flag, d.product_type_code,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'PRODUCT_TYPE' AND ac.code = d.product_type_code)::citext AS product_type_desc,
    (SELECT lc.record_type FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS record_type,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.employer_master_customer_id AND lc.sub_customer_id = o.employer_sub_customer_id)::citext AS employer_name,
    d.order_qty, d.invoice_date,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS line_balance
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no
  JOIN product p ON p.product_id = d.product_id;
CREATE VIEW ord_employee_order_history_vw AS
  SELECT h.order_date, h.parent_product, h.product_code, h.subsystem, h.short_name, h.order_no, h.order_line_no,
    h.actual_total_amount::citext AS actual_total_amount, h.open_balance::citext AS open_balance,
    h.bal_less_def_rcpt::citext AS bal_less_def_rcpt, h.bill_master_customer_id, h.bill_sub_customer_id,
    h.ship_master_customer_id, h.ship_sub_customer_id, h.line_status_desc, h.fulfill_status_desc, h.invoice_no,
    h.org_id, h.org_unit_id, h.fulfill_status_code, h.line_status_code, h.order_status_code, h.product_id,
    h.cycle_begin_date, h.label_name, h.adv_contract_id, h.bill_label_name, h.rate_structure, h.rate_code,
    h.donation_flag, h.issues_archived_flag, h.product_type_code, h.product_type_desc, h.record_type,
    h.employer_name, h.order_qty, h.invoice_date, o.employer_master_customer_id, o.employer_sub_customer_id
  FROM ord_order_history_vw h JOIN order_master o ON o.order_no = h.order_no;
CREATE VIEW ord_household_history_vw AS
  SELECT d.order_date, d.product_id::citext AS product_id, d.parent_product, d.product_code, d.subsystem,
    p.short_name, d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.actual_total_amount,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS open_balance,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS bal_less_def_rcpt,
    o.bill_master_customer_id, o.bill_sub_customer_id::citext AS bill_sub_customer_id, d.ship_master_customer_id,
    d.ship_sub_customer_id::citext AS ship_sub_customer_id,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'LINE_STATUS' AND ac.code = d.line_status_code)::citext AS line_status_desc,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'FULFILL_STATUS' AND ac.code = d.fulfill_status_code)::citext AS fulfill_status_desc,
    d.invoice_no, d.org_id, d.org_unit_id, d.cycle_begin_date,
    (SELECT lc.last_first_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS last_first_name,
    o.adv_contract_id::citext AS adv_contract_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.bill_master_customer_id AND lc.sub_customer_id = o.bill_sub_customer_id)::citext AS bill_label_name,
    p.donation_flag, d.issues_archived_flag,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'PRODUCT_TYPE' AND ac.code = d.product_type_code)::citext AS product_type_desc,
    d.order_qty::citext AS order_qty, d.invoice_date, m.cus_household_id, o.order_status_code,
    d.line_status_code, d.fulfill_status_code, d.rate_structure, d.rate_code, d.product_type_code
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no
  JOIN product p ON p.product_id = d.product_id
  JOIN cus_hh_member m ON m.master_customer_id = d.ship_master_customer_id AND m.sub_customer_id = d.ship_sub_customer_id;
CREATE VIEW ord_invoice_summary_vw AS
  SELECT d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.invoice_no, d.description,
    d.base_total_amount AS base_net_billed_amount,
    (d.base_total_amount - (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no))::numeric(18,4) AS base_posted_paid_amount,
    (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS base_balance_amount,
    d.pay_priority::numeric(18,4) AS pay_priority,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS actual_balance_amount,
    d.actual_total_amount AS actual_net_billed_amount,
    (d.actual_total_amount - (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no))::numeric(18,4) AS actual_posted_paid_amount,
    d.invoice_date, d.line_status_code, d.currency_code
  FROM order_detail d WHERE d.invoice_no IS NOT NULL;
CREATE VIEW ord_detail_ship_summary_vw AS
  SELECT d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.description AS product_description,
    d.order_qty, d.due_date, d.invoice_no, d.invoice_date, d.fulfill_date, d.batch, d.package_product_id,
    d.ship_master_customer_id, d.ship_sub_customer_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS ship_label_name,
    (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS base_balance_amount,
    d.base_total_amount AS base_billed_amount, d.adddate, d.addoper, d.moddate, d.modoper, d.org_id,
    d.actual_total_amount AS actual_billed_amount,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS actual_balance_amount,
    d.line_status_code, d.fulfill_status_code, d.currency_code
  FROM order_detail d;
CREATE VIEW order_adv_far_detail_vw AS
  SELECT o.adv_contract_id, d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.product_id, d.org_id,
    d.org_unit_id, d.parent_product, d.product_code, d.invoice_no, d.invoice_date, d.due_date,
    d.pay_priority::numeric(18,4) AS pay_priority, d.order_qty, d.description, d.cycle_begin_date,
    d.cycle_end_date, d.base_unit_price, d.agency_unit_discount, d.base_unit_discount, d.base_coupon_amount,
    d.base_adjustment, d.base_total_amount, o.adv_agency_mast_cust_id, o.adv_agency_sub_cust_id, v.issue_date,
    v.issue_descr, v.ad_date,
    (COALESCE(d.base_tax_amount, 0) + COALESCE(d.base_ship_amount, 0) + COALESCE(d.base_cancellation_amount, 0))::citext AS tax_ship_cancel_fee,
    (d.base_total_amount - (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no))::numeric(18,4) AS base_paid_amount,
    v.master_product_flag,
    CASE WHEN d.invoice_no IS NULL THEN d.base_total_amount ELSE 0 END::citext AS uninvoiced_base_balance,
    CASE WHEN d.invoice_no IS NULL THEN 0 ELSE (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no) END::citext AS invoiced_base_balance,
    d.line_status_code, d.fulfill_status_code
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no
  JOIN order_adv_detail v ON v.order_no = d.order_no AND v.order_line_no = d.order_line_no;
CREATE VIEW ord_membership_info_vw AS
  SELECT d.org_unit_id AS association, p.short_name AS membership, d.initial_begin_date, d.cycle_begin_date,
    d.cycle_end_date, d.grace_date, d.ship_master_customer_id, d.ship_sub_customer_id, d.org_id, d.org_unit_id,
    d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.product_id, d.product_code, d.parent_product,
    d.fulfill_status_code, d.line_status_code, d.order_date::citext AS order_date,
    'Y'::citext AS primarylevelflag, 'Y'::citext AS primaryassociationflag, NULL::citext AS corp_mast_cust_id,
    NULL::integer AS corp_sub_cust_id, d.currency_code, b.associate_class_code,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'FULFILL_STATUS' AND ac.code = d.fulfill_status_code)::citext AS fulfill_status_descr,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'LINE_STATUS' AND ac.code = d.line_status_code)::citext AS line_status_descr,
    NULL::citext AS corp_name, NULL::citext AS associate_class_desc, NULL::citext AS associate_status_desc,
    NULL::timestamp AS associate_status_date, b.include_in_count_flag AS include_in_member_counts_flag,
    p.donation_flag, p.product_url,
    (SELECT lc.record_type FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS record_type_code,
    NULL::citext AS record_type_descr, d.related_line_no::numeric(18,4) AS related_line_no, d.original_order_no,
    d.renewal_date_next_order, d.renew_to_cc_flag, p.renewable_flag,
    (SELECT x.cus_credit_card_profile_id FROM order_detail_cc_info x WHERE x.order_no = d.order_no AND x.order_line_no = d.order_line_no)::bigint AS cus_credit_card_profile_id
  FROM order_detail d JOIN mbr_product b ON b.product_id = d.product_id JOIN product p ON p.product_id = d.product_id;
CREATE VIEW ord_membership_info_hh_member_vw AS
  SELECT m.cus_hh_member_id, m.cus_household_id,
    (SELECT lc.last_first_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS last_first_name,
    d.org_unit_id AS association, 'Y'::citext AS primaryassociationflag, p.short_name AS membership,
    d.initial_begin_date, d.cycle_begin_date, d.cycle_end_date, d.grace_date,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'LINE_STATUS' AND ac.code = d.line_status_code)::citext AS line_status_descr,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'FULFILL_STATUS' AND ac.code = d.fulfill_status_code)::citext AS fulfill_status_descr,
    d.ship_master_customer_id, d.ship_sub_customer_id, d.org_id, d.org_unit_id, d.order_no, d.order_line_no,
    d.order_date, d.product_id, d.product_code, d.parent_product, 'Y'::citext AS primarylevelflag,
    NULL::citext AS corp_mast_cust_id, NULL::integer AS corp_sub_cust_id, NULL::citext AS corp_name,
    b.associate_class_code, p.donation_flag, NULL::citext AS associate_class_desc,
    NULL::citext AS associate_status_desc, NULL::timestamp AS associate_status_date,
    b.include_in_count_flag AS include_in_member_counts_flag, d.currency_code, 'N'::citext AS is_associate_flag,
    d.line_status_code, d.fulfill_status_code,
    (SELECT lc.record_type FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS record_type_code
  FROM order_detail d JOIN mbr_product b ON b.product_id = d.product_id JOIN product p ON p.product_id = d.product_id
  JOIN cus_hh_member m ON m.master_customer_id = d.ship_master_customer_id AND m.sub_customer_id = d.ship_sub_customer_id;
CREATE VIEW ord_receipt_info_vw AS
  SELECT r.receipt_no::citext AS receiptnumber, t.order_no AS ordernumber, t.order_line_no::citext AS orderlinenumber,
    t.txn_type_code AS transactiontypecode, t.batch, r.org_id AS organizationid,
    r.org_unit_id AS organizationunitid, r.receipt_type_code AS receipttypecode, r.currency_code AS currencycode,
    r.application, t.ship_master_customer_id AS shipmastercustomer,
    t.ship_sub_customer_id::citext AS shipsubcustomer, t.bill_master_customer_id AS billmastercustomer,
    t.bill_sub_customer_id::citext AS billsubcustomer, r.receipt_date AS receiptdate,
    r.receipt_status_code AS receiptstatuscode, r.posted_flag AS postedflag, t.base_amount::citext AS baseamount,
    r.xrate::citext AS exchangerate, r.xrate_date AS exchangeratedate, r.receipt_reference AS receiptreference,
    r.po_reference AS purchaseorderreference, r.check_reference AS checkreference,
    r.cc_reference AS creditcardreference, r.cc_expiration_date AS creditcardexpirationdate,
    r.cc_name AS creditcardname, r.cc_address_1 AS creditcardaddress1, r.cc_city AS creditcardcity,
    r.cc_state AS creditcardstate, r.cc_postal_code AS creditcardpostalcode,
    r.cc_country_code AS creditcardcountrycode, r.cc_authorization AS creditcardauthorization,
    r.cc_manual_auth_flag AS creditcardmanualauthorizationflag, r.cc_reject_reason AS creditcardrejectreason,
    r.cc_batch AS creditcardbatch, r.cc_issuer_no::citext AS creditcardissuernumber,
    r.cc_start_date AS creditcardstartdate, r.cc_settlement_no AS creditcardsettlementnumber,
    r.cc_txn_id AS creditcardtransactionid, r.deferred_cc_auth_exp_date AS deferredccauthorizationexpirydate,
    r.credit_card_flag AS creditcardflag, r.base_deferred_amount::citext AS basedeferredamount,
    r.base_deposit_amount::citext AS basedepositamount, r.actual_deposit_amount::citext AS actualdepositamount,
    r.comments, r.actual_deferred_amount::citext AS actualdeferredamount,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = t.ship_master_customer_id AND lc.sub_customer_id = t.ship_sub_customer_id)::citext AS shipcustomerlabelname,
    t.actual_currency_code AS actualcurrencycode, t.payment_amount AS paymentamount
  FROM far_txn t JOIN far_receipt r ON r.receipt_no = t.receipt_no;
CREATE VIEW order_balance_ebiz_vw AS
  SELECT t.bill_master_customer_id, t.bill_sub_customer_id, SUM(t.base_amount)::numeric(18,4) AS base_balance_amount,
    t.org_id, t.org_unit_id, t.actual_currency_code AS currency_code
  FROM far_txn t GROUP BY t.bill_master_customer_id, t.bill_sub_customer_id, t.org_id, t.org_unit_id, t.actual_currency_code;
CREATE VIEW ord_order_distribution_summary_vw AS
  SELECT t.order_no, t.company_number, t.account, g.description, SUM(t.base_amount)::numeric(18,4) AS amount
  FROM far_txn_detail t LEFT JOIN fgl_account_master g ON g.org_id = t.org_id AND g.account = t.account
  GROUP BY t.order_no, t.company_number, t.account, g.description;
CREATE VIEW order_detail_credit_card_vw AS
  SELECT d.org_id, d.org_unit_id, p.master_customer_id, p.sub_customer_id::citext AS sub_customer_id, p.cc_reference,
    d.order_no, d.order_line_no, d.subsystem, d.order_date, d.description, d.line_status_code,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = d.subsystem AND ac.type = 'LINE_STATUS' AND ac.code = d.line_status_code)::citext AS line_status,
    'N'::citext AS payment_scheduled_flag, d.renew_to_cc_flag, d.cycle_end_date AS next_payment_date
  FROM order_detail d
  JOIN order_detail_cc_info i ON i.order_no = d.order_no AND i.order_line_no = d.order_line_no
  JOIN cus_credit_card_profile p ON p.cus_credit_card_profile_id = i.cus_credit_card_profile_id;
CREATE VIEW order_detail_eft_rejected_pymt_vw AS
  SELECT x.order_detail_eft_rejected_pymt_id, x.order_no, x.order_line_no, d.description, x.due_date, x.due_amount,
    e.account_descr, x.rejected_pymt_collection_attempts, 'N'::citext AS collected, o.bill_master_customer_id,
    o.bill_sub_customer_id, d.subsystem
  FROM order_detail_eft_rejected_pymt x JOIN order_detail d ON d.order_no = x.order_no AND d.order_line_no = x.order_line_no
  JOIN order_master o ON o.order_no = d.order_no
  JOIN cus_eft_info e ON e.cus_eft_info_id = x.cus_eft_info_id;
CREATE VIEW order_detail_award_nomination_vw AS
  SELECT n.order_no, n.order_line_no, n.award_nominee_nomination_id,
    (SELECT lc.last_first_name FROM customer lc WHERE lc.master_customer_id = w.master_customer_id AND lc.sub_customer_id = w.sub_customer_id)::citext AS nominee_last_first_name
  FROM order_detail_award_nomination n
  LEFT JOIN awd_nominee_nomination w ON w.award_nominee_nomination_id = n.award_nominee_nomination_id;
CREATE VIEW order_detail_mtg_attendance_vw AS
  SELECT d.org_id, d.org_unit_id, d.order_no, d.order_line_no::numeric(18,4) AS order_line_no, d.product_id,
    d.product_code, d.parent_product, d.ship_master_customer_id, d.ship_sub_customer_id,
    p.short_name AS productshortname,
    (SELECT x.short_name FROM product x WHERE x.org_id = d.org_id AND x.org_unit_id = d.org_unit_id AND x.product_code = d.parent_product AND x.parent_product = d.parent_product)::citext AS parentshortname,
    c.first_name, c.last_name, c.last_first_name, d.attendance_flag,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.employer_master_customer_id AND lc.sub_customer_id = o.employer_sub_customer_id)::citext AS employer,
    d.order_date AS orderdate,
    (SELECT COALESCE(SUM(ft.actual_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::citext AS balancedue,
    (d.order_no || '/' || d.order_line_no)::citext AS "OrderNumber/LineNo",
    (d.ship_master_customer_id || '-' || d.ship_sub_customer_id)::citext AS registrantid,
    COALESCE(o.employer_master_customer_id || '-' || o.employer_sub_customer_id, '')::citext AS employerid,
    d.transcript_created_flag, d.exam_id::citext AS exam_id, t.program_id, d.course_code, d.exam_code,
    t.program_title, t.location_name, t.start_date, t.end_date, t.test_code, m.start_date AS mtg_start_date,
    m.end_date AS mtg_end_date, d.rate_structure, d.rate_code, d.product_type_code, d.grade_code
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no
  JOIN mtg_product m ON m.product_id = d.product_id JOIN product p ON p.product_id = d.product_id
  JOIN customer c ON c.master_customer_id = d.ship_master_customer_id AND c.sub_customer_id = d.ship_sub_customer_id
  LEFT JOIN trn_program t ON t.product_id = d.product_id;
CREATE VIEW ord_free_shipping_info_vw AS
  SELECT f.org_id, f.org_unit_id, u.use_free_shipping_flag,
    u.free_shipping_online_only AS free_shipping_online_only_flag,
    u.free_shipping_domestic_only AS free_shipping_domestic_only_flag, f.web_line_1_text, f.web_line_2_text,
    f.web_shipping_detail_url, f.mobile_line_1_text, f.mobile_line_2_text, f.mobile_shipping_detail_url,
    u.free_shipping_domestic_ship_via_descr, u.free_shipping_foreign_ship_via_descr,
    NULL::citext AS currency_code, NULL::citext AS currency_symbol, NULL::numeric(18,4) AS currency_precision,
    f.free_shipping_text_id
  FROM ord_free_shipping_text f JOIN app_org_unit u ON u.org_id = f.org_id AND u.org_unit_id = f.org_unit_id;
CREATE VIEW ord_master_async_batch_vw AS
  SELECT b.org_id, b.org_unit_id, b.batch, b.batch_date, b.post_date, b.cc_settled_flag, b.comments,
    b.batch_status_code, b.editing_operator, b.editing_user_group
  FROM far_batch b;
CREATE VIEW ord_master_async_details_vw AS
  SELECT m.order_master_async_id, m.batch, m.org_id, m.org_unit_id, m.bill_master_customer_id, m.bill_sub_customer_id,
    m.ship_master_customer_id, m.ship_sub_customer_id, m.order_date, m.processed_to_production_flag,
    m.processed_to_production_date, m.check_reference, m.cc_txn_id, m.payor_master_customer_id,
    m.payor_sub_customer_id, d.product_id, d.description, d.amount, d.received_at_site_flag, d.comments,
    d.campaign, d.fund, d.appeal, d.fnd_event_id, d.fnd_event_detail_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = m.bill_master_customer_id AND lc.sub_customer_id = m.bill_sub_customer_id)::citext AS bill_customer_name,
    d.onsite_order_line_no::integer AS onsite_order_line_no, p.product_code, m.order_no, m.order_reject_reason,
    d.recurring_gift_flag, d.next_recurring_gift_date, m.receipt_type_code, m.processing_status_code,
    d.market_code, d.list_code, d.key_code, d.recurring_gift_status_code, d.gift_frequency_code
  FROM order_master_async m JOIN order_detail_async d ON d.order_master_async_id = m.order_master_async_id
  LEFT JOIN product p ON p.product_id = d.product_id;
CREATE VIEW cpn_customer_coupon_vw AS
  SELECT cc.org_id, cc.org_unit_id, cc.coupon_code, o.description, o.effective_begin_date, o.effective_end_date,
    cc.status_code, o.coupon_type_code, o.product_code, o.expiration_rule_code, o.order_scope_rule_code,
    cc.master_customer_id, cc.sub_customer_id, o.members_only_flag, cc.expiration_date AS cus_expiration_date,
    1::bigint AS available_qty
  FROM cus_coupon cc JOIN ord_coupon o ON o.org_id = cc.org_id AND o.org_unit_id = cc.org_unit_id AND o.coupon_code = cc.coupon_code;
CREATE VIEW cpn_ord_coupon_vw AS
  SELECT o.org_id, o.org_unit_id, o.coupon_code, o.description, NULL::citext AS status_description, o.status_date,
    NULL::citext AS coupon_type_description, o.members_only_flag, o.effective_begin_date, o.effective_end_date,
    NULL::citext AS expiration_rule_description, o.expiration_number, o.cus_expiration_date,
    NULL::citext AS coupon_scope_rule_description, o.subsystem, o.parent_product, o.product_code,
    NULL::citext AS value_rule_description, o.value_pct, o.value_amount,
    NULL::citext AS order_scope_rule_description, o.discount_account, o.combine_with_discounts_flag,
    o.instructions, o.status_code, o.coupon_type_code, o.expiration_rule_code, o.coupon_scope_rule_code,
    o.product_type, o.value_rule_code, o.order_scope_rule_code
  FROM ord_coupon o;

-- Products: the product, its inventory, web details and star ratings not flagged inappropriate.
CREATE VIEW product_chooser_vw AS
  SELECT p.product_id, p.org_id, p.org_unit_id, p.parent_product, p.product_code, p.short_name, p.long_name,
    p.master_product_flag, p.package_discount_pct, p.product_status_date, p.quantity_per_unit,
    p.available_to_orders_flag, p.available_date, p.expiration_date, p.renewable_flag, p.returnable_flag,
    p.standing_order_backiss_flag, p.last_sold_date, p.cum_sold_qty, p.ytd_sold_qty,
    (SELECT sum(x.available_qty) FROM inv_product_detail x WHERE x.product_id = p.product_id)::bigint AS available_qty,
    p.description_text_id, p.campaign_exclusive_flag, p.fund_exclusive_flag, p.appeal_exclusive_flag,
    p.valid_flag, p.addoper, p.adddate, p.modoper, p.moddate, p.concurrency_id, p.course_code, p.exam_code,
    p.create_transaction_flag, p.members_only_flag, p.direct_price_update_flag, p.eligible_for_commission_flag,
    p.segment_qualifier1, p.segment_qualifier2, p.segment_control_flag, p.segment_descr, p.zeroprice_flag,
    p.product_sub_line, p.eligible_for_agency_commission_flag, p.product_mgr_email,
    p.has_assigned_sales_rep_flag, p.donation_flag, p.exclude_from_discount_flag, p.one_price_only_flag,
    p.primary_search_group, p.subsystem, p.product_type_code, p.pricing_method_code, p.product_class_code,
    p.product_status_code, p.unit_of_measure_code, p.appeal, p.campaign, p.fund, p.package_selection_type_code,
    p.segment_rule_code, p.currency_lock_code
  FROM product p;
CREATE VIEW product_star_rating_appropriate_vw AS
  SELECT r.product_star_rating_id, r.product_id, r.star_rating::integer AS star_rating,
    r.reviewer_last_first_name AS reviewer_name, r.review_date, r.comments, r.rating_title
  FROM product_star_rating r WHERE COALESCE(r.inappropriate_flag, 'N') <> 'Y';
CREATE VIEW product_star_rating_appropriate_summary_vw AS
  SELECT r.product_id, count(*)::integer AS total_reviews, avg(r.star_rating)::numeric(18,4) AS average_stars
  FROM product_star_rating r WHERE COALESCE(r.inappropriate_flag, 'N') <> 'Y' GROUP BY r.product_id;
CREATE VIEW product_star_rating_summary_vw AS
  SELECT p.org_id, p.org_unit_id, p.product_id, p.product_code, p.parent_product, p.subsystem, p.short_name,
    p.available_to_orders_flag, p.available_to_orders_flag AS active_flag, w.ecommerce_flag,
    w.ecommerce_begin_date, w.ecommerce_end_date,
    (SELECT count(*) FROM product_star_rating x WHERE x.product_id = p.product_id AND COALESCE(x.inappropriate_flag, 'N') <> 'Y')::integer AS total_reviews,
    (SELECT avg(x.star_rating) FROM product_star_rating x WHERE x.product_id = p.product_id AND COALESCE(x.inappropriate_flag, 'N') <> 'Y')::numeric(18,4) AS average_stars,
    p.product_status_code
  FROM product p LEFT JOIN web_product_info w ON w.product_id = p.product_id;
CREATE VIEW product_review_advertiser_vw AS
  SELECT d.product_id, d.product_code, p.short_name, p.master_product_flag, d.order_no,
    d.order_line_no::numeric(18,4) AS order_line_no, d.order_date,
    (d.order_no || '/' || d.order_line_no)::citext AS order_no_line_no, d.invoice_no, d.order_qty,
    d.base_total_amount, c.master_customer_id, c.sub_customer_id, c.last_first_name, c.label_name,
    (d.base_total_amount - (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no))::numeric(18,4) AS total_paid,
    (SELECT COALESCE(SUM(ft.base_amount), 0) FROM far_txn ft WHERE ft.order_no = d.order_no AND ft.order_line_no = d.order_line_no)::numeric(18,4) AS balance,
    v.linked_product_id AS adv_product_id, d.adv_media AS media_code, c.search_name, d.line_status_code
  FROM order_detail d JOIN order_master o ON o.order_no = d.order_no JOIN product p ON p.product_id = d.product_id
  JOIN customer c ON c.master_customer_id = o.bill_master_customer_id AND c.sub_customer_id = o.bill_sub_customer_id
  JOIN order_adv_detail v ON v.order_no = d.order_no AND v.order_line_no = d.order_line_no;

-- Accounting: receipts and the AR transactions (far_txn) applying them, refund vouchers.
CREATE VIEW far_receipt_vw AS
  SELECT r.receipt_no, r.org_id, r.org_unit_id, r.batch, r.currency_code, r.application, r.master_customer_id,
    r.sub_customer_id, r.bill_master_customer_id, r.bill_sub_customer_id, r.receipt_date, r.receipt_status_date,
    r.posted_flag, r.base_amount, r.actual_amount, r.xrate, r.xrate_date, r.receipt_reference, r.po_reference,
    r.check_reference, r.cc_reference, r.cc_expiration_date, r.cc_name, r.cc_address_1, r.cc_city, r.cc_state,
    r.cc_postal_code, r.cc_country_code, r.cc_authorization, r.cc_manual_auth_flag, r.cc_reject_reason,
    r.cc_batch, r.cc_issuer_no::numeric(18,4) AS cc_issuer_no, r.cc_start_date, r.cc_settlement_no, r.cc_txn_id,
    r.comments, r.addoper, r.adddate, r.modoper, r.moddate, r.concurrency_id, r.deferred_cc_auth_exp_date,
    r.credit_card_flag, r.base_deferred_amount, r.actual_deferred_amount, r.base_deposit_amount,
    r.actual_deposit_amount, NULL::bigint AS nacha_trace_no, r.partial_cc_acct_no,
    r.cc_reference AS original_cc_reference, left(r.cc_reference, 4)::citext AS cc_reference_start_digits,
    right(r.cc_reference, 4)::citext AS cc_reference_end_digits, b.cc_settled_flag, r.receipt_type_code,
    r.receipt_status_code
  FROM far_receipt r LEFT JOIN far_batch b ON b.org_id = r.org_id AND b.org_unit_id = r.org_unit_id AND b.batch = r.batch;
CREATE VIEW far_batch_receipt_vw AS
  SELECT r.batch, r.receipt_no, r.base_amount, r.master_customer_id, r.sub_customer_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = r.master_customer_id AND lc.sub_customer_id = r.sub_customer_id)::citext AS label_name,
    r.currency_code, r.xrate, r.actual_amount, r.check_reference, r.cc_reference, r.org_id, r.org_unit_id,
    r.receipt_type_code, r.receipt_status_code
  FROM far_receipt r;
CREATE VIEW far_receipt_info_vw AS
  SELECT r.receipt_no, r.org_id, r.org_unit_id, r.batch, r.base_amount, r.currency_code, r.actual_amount,
    r.master_customer_id, r.sub_customer_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = r.master_customer_id AND lc.sub_customer_id = r.sub_customer_id)::citext AS payor_label_name,
    (SELECT lc.search_name FROM customer lc WHERE lc.master_customer_id = r.master_customer_id AND lc.sub_customer_id = r.sub_customer_id)::citext AS payor_search_name,
    r.bill_master_customer_id, r.bill_sub_customer_id, t.order_no,
    t.order_line_no::numeric(18,4) AS order_line_no, d.base_total_amount::citext AS order_base_amount,
    o.bill_master_customer_id AS order_bill_mast_cust, o.bill_sub_customer_id::citext AS order_bill_sub_cust,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = o.bill_master_customer_id AND lc.sub_customer_id = o.bill_sub_customer_id)::citext AS order_bill_label_name,
    (SELECT lc.search_name FROM customer lc WHERE lc.master_customer_id = o.bill_master_customer_id AND lc.sub_customer_id = o.bill_sub_customer_id)::citext AS order_bill_search_name,
    d.ship_master_customer_id AS order_ship_mast_cust, d.ship_sub_customer_id::citext AS order_ship_sub_cust,
    r.receipt_status_date, r.application, r.posted_flag, r.receipt_reference, r.po_reference, r.check_reference,
    r.cc_reference, r.cc_expiration_date, r.cc_name, r.cc_city, r.cc_state, r.cc_postal_code, r.cc_country_code,
    r.cc_authorization, r.cc_manual_auth_flag, r.cc_issuer_no::numeric(18,4) AS cc_issuer_no, r.cc_start_date,
    r.cc_settlement_no,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS order_ship_label_name,
    r.receipt_date, r.xrate, r.xrate_date, t.payment_amount, r.cc_address_1, r.receipt_type_code,
    r.receipt_status_code
  FROM far_receipt r JOIN far_txn t ON t.receipt_no = r.receipt_no
  LEFT JOIN order_detail d ON d.order_no = t.order_no AND d.order_line_no = t.order_line_no
  LEFT JOIN order_master o ON o.order_no = t.order_no;
CREATE VIEW far_batch_receipt_order_vw AS
  SELECT t.org_id, t.org_unit_id, t.receipt_no, t.batch, t.order_no, t.order_line_no::numeric(18,4) AS order_line_no,
    t.base_amount, t.invoice_no, t.invoice_date, d.product_code, p.short_name, t.bill_master_customer_id,
    t.bill_sub_customer_id, t.ship_master_customer_id, t.ship_sub_customer_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = t.bill_master_customer_id AND lc.sub_customer_id = t.bill_sub_customer_id)::citext AS bill_label_name,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = t.ship_master_customer_id AND lc.sub_customer_id = t.ship_sub_customer_id)::citext AS ship_label_name,
    t.actual_amount
  FROM far_txn t JOIN order_detail d ON d.order_no = t.order_no AND d.order_line_no = t.order_line_no
  JOIN product p ON p.product_id = d.product_id
  WHERE t.receipt_no IS NOT NULL;
CREATE VIEW far_orderline_summary_vw AS
  SELECT t.receipt_no, t.order_no, t.order_line_no::numeric(18,4) AS order_line_no, t.invoice_no, t.base_amount,
    d.order_date, t.bill_master_customer_id, t.bill_sub_customer_id, t.ship_master_customer_id,
    t.ship_sub_customer_id, p.short_name, t.invoice_date, d.base_total_amount, t.adddate, t.addoper, t.moddate,
    t.modoper, t.txn_date, t.actual_amount, t.actual_currency_code
  FROM far_txn t JOIN order_detail d ON d.order_no = t.order_no AND d.order_line_no = t.order_line_no
  JOIN product p ON p.product_id = d.product_id
  WHERE t.receipt_no IS NOT NULL;
-- This view and the next also hold the columns the program's SQL (UnappliedReceiptList, RefundAnalysisList) reads.
CREATE VIEW far_unapplied_receipt_vw AS
  SELECT t.far_txn_no, t.txn_date, t.order_no, t.receipt_no, t.base_amount, t.actual_amount, t.actual_currency_code,
    t.xrate, (-t.actual_amount)::citext AS available_for_transfer, t.batch,
    (r.master_customer_id || '-' || r.sub_customer_id)::citext AS payor_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = r.master_customer_id AND lc.sub_customer_id = r.sub_customer_id)::citext AS label_name,
    r.credit_card_flag, r.receipt_status_code, t.bill_master_customer_id, t.bill_sub_customer_id,
    t.ship_master_customer_id, t.ship_sub_customer_id, r.master_customer_id AS receipt_master_customer_id,
    r.sub_customer_id AS receipt_sub_customer_id, t.org_id, t.org_unit_id,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = r.master_customer_id AND lc.sub_customer_id = r.sub_customer_id) AS receipt_label_name
  FROM far_txn t JOIN far_receipt r ON r.receipt_no = t.receipt_no
  WHERE COALESCE(t.order_no, '') = '';
CREATE VIEW far_refund_info_vw AS
  SELECT v.txn_date, v.voucher_no, v.refund_amount,
    (SELECT lc.label_name FROM customer lc WHERE lc.master_customer_id = v.master_customer_id AND lc.sub_customer_id = v.sub_customer_id)::citext AS voucher_label_name,
    v.comments, v.master_customer_id AS voucher_master_customer_id,
    v.sub_customer_id::citext AS voucher_sub_customer_id, v.check_date, v.check_no, v.credit_card_flag,
    v.cc_authorization, v.adddate, v.addoper, v.moddate, v.modoper, t.bill_master_customer_id,
    t.bill_sub_customer_id, t.ship_master_customer_id, t.ship_sub_customer_id, t.order_no, t.invoice_no,
    r.master_customer_id AS receipt_master_customer_id, r.sub_customer_id::citext AS receipt_sub_customer_id,
    v.voucher_status_code, v.actual_refund_amount, v.paypal_flag, v.org_id, v.org_unit_id, t.subsystem
  FROM far_voucher v JOIN far_txn t ON t.voucher_no = v.voucher_no
  LEFT JOIN far_receipt r ON r.receipt_no = t.receipt_no;

-- Credit cards: the payment requests and answers.
CREATE VIEW ccp_req_ans_vw AS
  SELECT q.ccp_req_ans_id, q.org_id, q.org_unit_id, q.requester, q.master_customer_id, q.sub_customer_id, q.address_1,
    q.postal_code, q.batch, q.receipt_no, q.voucher_no, q.cc_acct_no, q.cc_exp_date, q.currency_code,
    q.actual_amount, q.base_amount, q.merchant_id, q.application, q.comments, q.req_timestamp, q.ans_timestamp,
    q.req_status_date, q.log_message, q.reject_reason, q.cc_authorization, q.auth_reference, q.settlement_no,
    q.icv_file_moved_flag, q.pcc_txn_id, q.item_number, q.original_receipt_no, q.addoper, q.adddate, q.modoper,
    q.moddate, q.concurrency_id, q.deferred_cc_auth_exp_date, q.approved_flag, q.original_auth_reference,
    q.req_type_code, q.req_status_code, q.cc_name, q.city, q.state, q.country_code, q.country_descr,
    q.first_name, q.last_name, q.home_phone, q.email_address, q.customer_ip_address, q.partial_cc_acct_no,
    q.cc_issuer_no, q.payment_handler, q.cc_start_date, q.avs_result, q.cvv_result, q.error_code,
    q.request_token, q.original_request_token, q.original_req_type_code, q.processor_response_code,
    q.processor_response_message, q.response_code, q.response_message, q.zip_result, q.credit_card_billing_descr,
    q.credit_card_phone_billing_descr, q.credit_card_url_billing_descr, q.credit_card_city_billing_descr,
    q.original_actual_amount, q.card_type_code, q.new_cc_acct_no, q.new_cc_exp_date, q.new_request_token,
    q.new_card_type_code, q.prepaid_card_flag, q.affluence_indicator_code, q.cardholder_type_code,
    q.source_country_code,
    CASE WHEN r.receipt_no IS NULL THEN 'N' ELSE 'Y' END::citext AS has_matching_receipt_flag,
    left(q.cc_acct_no, 4)::citext AS cc_reference_start_digits,
    right(q.cc_acct_no, 4)::citext AS cc_reference_end_digits, q.paypal_payor_id, q.paypal_token,
    q.paypal_transaction_id, q.cc_acct_no AS original_cc_acct_no, r.receipt_type_code
  FROM ccp_req_ans q LEFT JOIN far_receipt r ON r.receipt_no = q.receipt_no;

-- General ledger: account pairs and cash accounts with their accounts' descriptions.
CREATE VIEW fgl_cash_account_vw AS
  SELECT a.org_id, a.org_unit_id, a.debit_account, g.description AS debit_account_descr, a.default_flag,
    a.default_for_web_flag, a.merchant_id, a.company_number AS debit_company_number, g.active_flag,
    a.receipt_type_code
  FROM fgl_cash_account a LEFT JOIN fgl_account_master g ON g.org_id = a.org_id AND g.account = a.debit_account;
CREATE VIEW fgl_revenue_account_vw AS
  SELECT a.org_id, a.org_unit_id, a.subsystem, a.revenue_account, r.description AS rev_account_descr,
    a.revenue_company_account AS rev_company_number, a.deferred_account, f.description AS def_account_descr,
    a.deferred_company_account AS def_company_number, a.active_flag
  FROM fgl_revenue_account_pair a
  LEFT JOIN fgl_account_master r ON r.org_id = a.org_id AND r.account = a.revenue_account
  LEFT JOIN fgl_account_master f ON f.org_id = a.org_id AND f.account = a.deferred_account;
CREATE VIEW fgl_ar_ppl_account_vw AS
  SELECT a.org_id, a.org_unit_id, a.subsystem, a.ar_account, r.description AS ar_account_descr,
    r.company_number AS ar_company_number,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = 'FGL' AND ac.type = 'ACCOUNT_CLASS' AND ac.code = r.account_class_code)::citext AS ar_account_class_descr,
    a.ppl_account, p.description AS ppl_account_descr, p.company_number AS ppl_company_number,
    p.account_class_code AS ppl_account_class,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = 'FGL' AND ac.type = 'ACCOUNT_CLASS' AND ac.code = p.account_class_code)::citext AS ppl_account_class_descr,
    a.purpose, r.active_flag, r.account_class_code
  FROM fgl_ar_account_pair a
  LEFT JOIN fgl_account_master r ON r.org_id = a.org_id AND r.account = a.ar_account
  LEFT JOIN fgl_account_master p ON p.org_id = a.org_id AND p.account = a.ppl_account;

-- Lockbox: the holding files, their details counted by status (E error, P posted, V validated).
CREATE VIEW lck_holding_master_info_vw AS
  SELECT CASE WHEN h.posted_flag = 'Y' THEN 'P' WHEN s.error_count > 0 THEN 'E' ELSE 'U' END::citext AS status,
    s.error_count::bigint AS error_count, s.error_amount::numeric(18,4) AS error_amount,
    s.posted_count::bigint AS posted_count, s.posted_amount::numeric(18,4) AS posted_amount,
    s.unposted_count::bigint AS unposted_count, s.unposted_amount::numeric(18,4) AS unposted_amount,
    s.validated_count::bigint AS validated_count, s.validated_amount::numeric(18,4) AS validated_amount,
    h.org_id, h.org_unit_id, h.batch, h.file_id, h.file_name, h.calculated_count, h.base_calculated_amount,
    h.actual_calculated_amount, h.posted_flag, h.addoper, h.adddate, h.modoper, h.moddate, h.concurrency_id,
    h.donation_parent_product, h.donation_product_code, b.batch_date, b.post_date,
    CASE WHEN b.batch_status_code = 'P' THEN 'Y' ELSE 'N' END::citext AS posted_batch_flag, h.donation_rate_code,
    h.donation_rate_structure
  FROM lck_holding_master h LEFT JOIN far_batch b ON b.org_id = h.org_id AND b.org_unit_id = h.org_unit_id AND b.batch = h.batch
  LEFT JOIN (SELECT org_id, org_unit_id, batch, file_id, max(post_date) AS post_date,
      count(*) FILTER (WHERE status_code = 'E') AS error_count, sum(base_amount) FILTER (WHERE status_code = 'E') AS error_amount,
      count(*) FILTER (WHERE status_code = 'P') AS posted_count, sum(base_amount) FILTER (WHERE status_code = 'P') AS posted_amount,
      count(*) FILTER (WHERE status_code IS DISTINCT FROM 'P') AS unposted_count, sum(base_amount) FILTER (WHERE status_code IS DISTINCT FROM 'P') AS unposted_amount,
      count(*) FILTER (WHERE status_code = 'V') AS validated_count, sum(base_amount) FILTER (WHERE status_code = 'V') AS validated_amount
    FROM lck_holding_detail GROUP BY org_id, org_unit_id, batch, file_id) s ON s.org_id = h.org_id AND s.org_unit_id = h.org_unit_id AND s.batch = h.batch AND s.file_id = h.file_id;
CREATE VIEW lck_file_list_vw AS
  SELECT h.org_id, h.org_unit_id, h.file_id
  FROM lck_holding_master h GROUP BY h.org_id, h.org_unit_id, h.file_id;

-- Facilities: a facility with its primary address and contact, room schedules.
CREATE VIEW facility_vw AS
  SELECT f.facility_mast_cust, f.facility_sub_cust, fc.label_name, a.address_1, a.city, a.state, a.postal_code,
    f.contact_mast_cust, f.contact_sub_cust, cc.label_name AS contact_name,
    COALESCE(f.active_flag, 'N')::citext AS active_flag,
    COALESCE(f.internal_scheduling_flag, 'N')::citext AS internal_scheduling_flag,
    cc.search_name AS contact_search_name, fc.search_name
  FROM cus_facility f
  JOIN customer fc ON fc.master_customer_id = f.facility_mast_cust AND fc.sub_customer_id = f.facility_sub_cust
  JOIN customer cc ON cc.master_customer_id = f.contact_mast_cust AND cc.sub_customer_id = f.contact_sub_cust
  JOIN cus_address_detail d ON d.master_customer_id = fc.master_customer_id AND d.sub_customer_id = fc.sub_customer_id AND d.priority_seq = 0
  JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW mtg_room_schedule_search_vw AS
  SELECT s.mtg_room_schedule_master_id, s.ship_master_customer_id, s.ship_sub_customer_id,
    c.label_name AS customer_name, c.last_first_name AS customer_last_first_name, s.primary_contact,
    s.start_date AS start_datetime, s.start_date AS reservation_start_date, s.end_date AS end_datetime,
    s.end_date AS reservation_end_date, s.facility_mast_cust, s.facility_sub_cust, f.label_name AS facility_name,
    f.last_first_name AS facility_last_first_name, s.facility_room_id, r.description AS room_name,
    s.room_reservation_status_code, s.order_no, s.order_line_no::numeric(18,4) AS order_line_no,
    d.line_status_code
  FROM mtg_room_schedule_master s
  LEFT JOIN customer c ON c.master_customer_id = s.ship_master_customer_id AND c.sub_customer_id = s.ship_sub_customer_id
  LEFT JOIN customer f ON f.master_customer_id = s.facility_mast_cust AND f.sub_customer_id = s.facility_sub_cust
  LEFT JOIN mtg_facility_room r ON r.facility_mast_cust = s.facility_mast_cust AND r.facility_sub_cust = s.facility_sub_cust AND r.facility_room_id = s.facility_room_id
  LEFT JOIN order_detail d ON d.order_no = s.order_no AND d.order_line_no = s.order_line_no;

-- Meetings and membership: the product with its meeting or membership part, membership order lines.
CREATE VIEW mtg_product_vw AS
  SELECT p.product_id, p.org_id, p.org_unit_id, p.parent_product, p.product_code, p.subsystem, p.short_name,
    p.long_name, p.master_product_flag, p.package_discount_pct, p.product_status_date,
    p.quantity_per_unit::numeric(18,4) AS quantity_per_unit, p.available_to_orders_flag, p.available_date,
    p.expiration_date, p.renewable_flag, p.returnable_flag, p.standing_order_backiss_flag, p.last_sold_date,
    p.cum_sold_qty, p.ytd_sold_qty, p.description_text_id, p.fund, p.campaign, p.appeal,
    p.campaign_exclusive_flag, p.fund_exclusive_flag, p.appeal_exclusive_flag, p.product_url, m.start_date,
    m.end_date, m.tolerance_before::numeric(18,4) AS tolerance_before,
    m.tolerance_after::numeric(18,4) AS tolerance_after, m.last_registration_date, m.last_refund_date,
    m.capacity::numeric(18,4) AS capacity, m.registrations::numeric(18,4) AS registrations, m.fill_date,
    m.wait_list_capacity::numeric(18,4) AS wait_list_capacity,
    m.wait_list_registrations::numeric(18,4) AS wait_list_registrations,
    m.max_tickets::numeric(18,4) AS max_tickets, m.coordinator, m.committee, m.multi_day_id, m.repeated_event_id,
    m.allow_session_conflict_flag, m.enforce_master_block_flag, m.enforce_inventory_flag, m.facility_mast_cust,
    m.facility_sub_cust, m.session_track_code AS tracks,
    date_trunc('day', m.start_date)::citext AS start_date_part, p.valid_flag, p.product_type_code,
    p.pricing_method_code, p.product_class_code, p.product_status_code, p.unit_of_measure_code, p.course_code,
    p.exam_code, m.session_track_code
  FROM product p JOIN mtg_product m ON m.product_id = p.product_id;
CREATE VIEW mbr_product_vw AS
  SELECT p.product_id::citext AS product_id, p.org_id, p.org_unit_id, p.parent_product, p.product_code, p.subsystem,
    p.short_name, p.long_name, p.master_product_flag, p.package_discount_pct::citext AS package_discount_pct,
    p.product_status_date, p.available_date, p.expiration_date,
    p.quantity_per_unit::numeric(18,4) AS quantity_per_unit, p.available_to_orders_flag, p.renewable_flag,
    p.returnable_flag, p.standing_order_backiss_flag, p.last_sold_date, p.cum_sold_qty::citext AS cum_sold_qty,
    p.ytd_sold_qty::citext AS ytd_sold_qty, p.description_text_id::citext AS description_text_id, p.product_url,
    b.level1, b.level2, b.level3, b.descr, b.subgroup_mast_cust,
    b.subgroup_sub_cust::citext AS subgroup_sub_cust, b.recalculate_renewal_flag, b.renew_all_components_flag,
    p.product_type_code, p.pricing_method_code, p.product_class_code, p.product_status_code,
    p.unit_of_measure_code, b.member_group, b.default_end_mask
  FROM product p JOIN mbr_product b ON b.product_id = p.product_id;
CREATE VIEW mbr_membership_info_vw AS
  SELECT d.ship_master_customer_id, d.ship_sub_customer_id, d.order_no,
    d.order_line_no::numeric(18,4) AS order_line_no, d.order_date, d.batch, d.initial_begin_date,
    d.cycle_begin_date, d.cycle_end_date, d.grace_date, d.renewal_date_this_order, d.renewal_date_next_order,
    d.renewal_date_next_order AS renewal_date, d.invoice_no, d.invoice_date, d.due_date, d.org_id, d.org_unit_id,
    'Y'::citext AS primary_member_group_flag,
    (SELECT ac.descr FROM app_code ac WHERE ac.subsystem = 'MBR' AND ac.type = 'MEMBER_GROUP' AND ac.code = b.member_group)::citext AS mbr_group_descr,
    d.subsystem, 'Y'::citext AS primary_level1_flag, 'Y'::citext AS active_level1_flag, b.level1,
    b.descr AS level1_descr, b.level2, b.level3, b.subgroup_mast_cust, b.subgroup_sub_cust, d.fulfill_date,
    d.line_status_date, d.original_order_no, d.original_order_line_no::numeric(18,4) AS original_order_line_no,
    d.package_flag, d.package_product_id, d.pricing_currency_code, d.price_begin_date, d.product_code,
    d.parent_product, d.product_id, p.short_name AS product_short_name, p.long_name AS product_long_name,
    p.master_product_flag, p.package_discount_pct, p.product_status_date, d.currency_code, b.member_group,
    (SELECT lc.record_type FROM customer lc WHERE lc.master_customer_id = d.ship_master_customer_id AND lc.sub_customer_id = d.ship_sub_customer_id)::citext AS record_type_code,
    d.fulfill_status_code, d.line_status_code, d.line_status_reason_code, d.line_type_code, d.rate_structure,
    d.rate_code, d.market_code, d.list_code, d.key_code, d.product_type_code, p.pricing_method_code,
    p.product_class_code, p.product_status_code
  FROM order_detail d JOIN mbr_product b ON b.product_id = d.product_id JOIN product p ON p.product_id = d.product_id;

-- Subscriptions: subscription lines with their subscribers, ad pages per issue.
CREATE VIEW sub_audit_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, d.product_code AS publication, NULL::citext AS audited_issue_number,
    NULL::timestamp AS audited_issue_date, c.record_type AS customer_type, c.label_name AS customer_name,
    c.primary_job_title AS job_title, a.address_1, a.address_2, a.address_3, a.address_4, a.city, a.state,
    a.postal_code AS zip, a.country_code AS country, d.order_no, d.cycle_begin_date AS order_start_issue_date,
    d.cycle_end_date AS order_end_issue_date, d.order_line_no::numeric(18,4) AS order_line_no,
    date_part('month', age(d.cycle_end_date, d.cycle_begin_date))::numeric(18,4) AS subscription_length,
    d.start_issue::citext AS order_start_issue_number, d.end_issue::citext AS order_end_issue_number,
    (d.end_issue - d.start_issue + 1)::citext AS no_of_issues, d.order_qty::citext AS copies,
    d.base_total_amount::citext AS order_price, NULL::citext AS qualification_status,
    q.qualification_source_code AS qualification_type, q.qualification_date,
    q.qualification_method_code AS subqualmeth, q.industry_code AS subindustry, q.job_function_code AS subjobfun,
    q.job_title_code AS sunjobtitle, q.sic_code AS subsiccode, q.company_size_code AS subcompsize,
    CASE WHEN d.base_total_amount > 0 THEN 'Y' ELSE 'N' END::citext AS paid_flag,
    NULL::timestamp AS process_date, a.address_status_code AS address_analysis_code
  FROM order_detail d JOIN customer c ON c.master_customer_id = d.ship_master_customer_id AND c.sub_customer_id = d.ship_sub_customer_id
  LEFT JOIN cus_address a ON a.cus_address_id = d.ship_address_id
  LEFT JOIN sub_qual_master q ON q.master_customer_id = d.ship_master_customer_id AND q.sub_customer_id = d.ship_sub_customer_id AND q.product_id = d.product_id
  WHERE d.subsystem = 'SUB';
CREATE VIEW sub_issue_adv_ad_pages_vw AS
  SELECT v.org_id, v.org_unit_id, v.linked_product_id AS product_id, v.issue_seq, v.supplement_seq,
    COALESCE(sum(CASE WHEN v.ad_type_code = 'CLASSIFIED' THEN v.ad_size_pct END), 0)::numeric(18,4) AS classified_ad_pages,
    COALESCE(sum(CASE WHEN v.ad_type_code = 'CLASSIFIED' THEN NULL ELSE v.ad_size_pct END), 0)::numeric(18,4) AS display_ad_pages,
    d.adv_media AS media_code
  FROM order_adv_detail v JOIN order_detail d ON d.order_no = v.order_no AND d.order_line_no = v.order_line_no
  GROUP BY v.org_id, v.org_unit_id, v.linked_product_id, v.issue_seq, v.supplement_seq, d.adv_media;

-- Fundraising: household members' fundraising records, donors, events, teams and registrants.
CREATE VIEW fnd_appeal_activity_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.cus_activity_id, x.org_id,
    x.org_unit_id, h.master_customer_id, h.sub_customer_id, x.activity_date, x.fnd_appeal_activity_id,
    x.comments, aa.key_code, aa.description, aa.list_code, aa.market_code, aa.appeal_activity_code,
    aa.appeal, aa.campaign, aa.fund
  FROM cus_hh_member h
    JOIN cus_activity x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id
    JOIN fnd_appeal_activity aa ON aa.fnd_appeal_activity_id = x.fnd_appeal_activity_id;
CREATE VIEW fnd_capability_score_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name,
    x.fnd_customer_capability_score_id::bigint AS fnd_customer_capability_score_id, x.org_id,
    x.org_unit_id, h.master_customer_id, h.sub_customer_id, x.date_from, x.date_to, x.comments,
    x.active_flag, x.capability_code, x.inclination_code, x.calculated_capability_score_code,
    x.assigned_capability_score_code
  FROM cus_hh_member h
    JOIN fnd_customer_capability_score x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_funding_disinterest_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.fnd_customer_disinterest_id,
    h.master_customer_id, h.sub_customer_id, x.comments, x.funding_disinterest_code
  FROM cus_hh_member h
    JOIN fnd_customer_funding_disinterest x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_funding_interest_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.fnd_customer_interest_id,
    h.master_customer_id, h.sub_customer_id, x.comments, x.funding_interest_code
  FROM cus_hh_member h
    JOIN fnd_customer_funding_interest x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_goal_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.fnd_customer_goal_id, x.org_id,
    x.org_unit_id, h.master_customer_id, h.sub_customer_id, x.begin_date, x.goal_begin_date,
    x.goal_end_date, x.active_flag, x.fiscal_year, x.fund, x.appeal, x.campaign, x.goal_amount,
    x.comments, x.actual_donation_amount, x.expected_donation_type_code
  FROM cus_hh_member h
    JOIN fnd_customer_goal x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_proposal_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.org_id, x.org_unit_id,
    h.master_customer_id, h.sub_customer_id, x.description, x.submission_date, x.requested_amount,
    x.proposal_id, x.proposal_status_code
  FROM cus_hh_member h
    JOIN fnd_proposal x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_prospect_moves_plan_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.fnd_prospect_moves_plan_id,
    h.master_customer_id, h.sub_customer_id, x.org_id, x.org_unit_id,
    x.adddate AS moves_plan_start_date, x.gift_goal_amount, x.gift_amount, x.gift_date,
    x.moves_stage_code, x.moves_plan_status_code, x.moves_plan_type
  FROM cus_hh_member h
    JOIN fnd_prospect_moves_plan x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_recognition_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.customer_recognition_id, x.org_id,
    x.org_unit_id, h.master_customer_id, h.sub_customer_id, x.campaign, x.fund, x.donation_amount,
    x.award_date, x.addoper, x.adddate, x.recognition_structure, x.customer_type_code,
    x.recognition_level_code
  FROM cus_hh_member h
    JOIN fnd_customer_recognition x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id;
CREATE VIEW fnd_solicitor_team_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, c.last_first_name, x.fnd_customer_solicitor_team_id,
    x.org_id, x.org_unit_id, h.master_customer_id, h.sub_customer_id, x.solicitor_mast_cust,
    x.solicitor_sub_cust, x.team, x.begin_date, x.end_date, x.active_flag, x.campaign, x.appeal,
    x.fund, x.comments, s.last_first_name AS solicitor_last_first_name,
    s.label_name AS solicitor_label_name, x.team_class_code
  FROM cus_hh_member h
    JOIN fnd_customer_solicitor_team x ON x.master_customer_id = h.master_customer_id AND x.sub_customer_id = h.sub_customer_id
    JOIN customer c ON c.master_customer_id = h.master_customer_id AND c.sub_customer_id = h.sub_customer_id
    LEFT JOIN customer s ON s.master_customer_id = x.solicitor_mast_cust AND s.sub_customer_id = x.solicitor_sub_cust;
CREATE VIEW fnd_auction_item_vw AS
  SELECT ai.org_id, ai.org_unit_id, ai.fnd_auction_item_id::citext AS auction_item_id,
    ai.fnd_event_detail_id::citext AS event_detail_id, ai.map_category_code AS map_category,
    ai.map_type_code AS map_type, ai.auction_item_name AS procurement_item,
    ((SELECT SUM(ic.quantity) FROM fnd_auction_item_component ic WHERE ic.fnd_auction_item_id = ai.fnd_auction_item_id))::bigint AS quantity,
    ai.catalog_name, ai.catalog_number, ai.starting_bid_amount, ai.min_bid_amount,
    ai.guaranteed_bid_amount::citext AS guaranteed_bid_amount, ai.auction_type_code
  FROM fnd_auction_item ai;
CREATE VIEW fnd_customer_orders_vw AS
  SELECT od.org_id, od.org_unit_id, od.campaign, od.ship_master_customer_id, od.ship_sub_customer_id,
    c.record_type, SUM(od.base_total_amount)::citext AS fnd_total_amount
  FROM order_detail od
    JOIN customer c ON c.master_customer_id = od.ship_master_customer_id AND c.sub_customer_id = od.ship_sub_customer_id
  WHERE od.subsystem = 'FND'
  GROUP BY od.org_id, od.org_unit_id, od.campaign, od.ship_master_customer_id, od.ship_sub_customer_id, c.record_type;
CREATE VIEW fnd_default_auction_item_default_vw AS
  SELECT ad.fnd_auction_item_default_id, ad.org_id, ad.org_unit_id, ad.fnd_event_detail_id, ad.min_bid_pct,
    ad.guaranteed_bid_pct AS gtd_bid_pct, ad.bid_lines, ad.taxable_flag, ad.special_taxable_flag,
    ad.addoper, ad.adddate, ad.modoper, ad.moddate, ad.concurrency_id, ad.map_category_code,
    ad.map_type_code
  FROM fnd_auction_item_default ad;
CREATE VIEW fnd_donor_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.first_name, c.last_name, c.search_name,
    a.address_1 AS address1, a.city, a.state, a.postal_code AS zip,
    COUNT(*)::citext AS number_of_gifts, MIN(od.order_date)::timestamp AS first_gift,
    MAX(od.order_date)::timestamp AS last_gift, MAX(od.base_total_amount)::citext AS largest_gift,
    AVG(od.base_total_amount)::citext AS avg_gift, SUM(od.base_total_amount)::citext AS total_to_date
  FROM customer c
    JOIN order_detail od ON od.ship_master_customer_id = c.master_customer_id AND od.ship_sub_customer_id = c.sub_customer_id
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE od.subsystem = 'FND'
  GROUP BY c.master_customer_id, c.sub_customer_id, c.first_name, c.last_name, c.search_name, a.address_1, a.city, a.state, a.postal_code;
CREATE VIEW fnd_event_budget_vw AS
  SELECT b.fnd_event_budget_id, b.description, b.last_calculation_date, b.fnd_event_detail_id, e.event_name
  FROM fnd_event_budget b
    JOIN fnd_event_detail e ON e.fnd_event_detail_id = b.fnd_event_detail_id;
CREATE VIEW fnd_event_company_forecast_vw AS
  SELECT c.label_name, f.fnd_event_forecasting_id, f.master_customer_id, f.sub_customer_id,
    f.fnd_event_team_id, f.fnd_event_detail_id, f.fnd_event_master_id, f.act_registrant_average_amount,
    f.act_number_of_registrants::bigint AS act_number_of_registrants, f.act_corporate_other_amount,
    f.act_matching_gift_amount, f.act_sponsorship_amount, f.act_sneaker_sales_amount,
    f.act_total_revenue_amount, f.act_walker_money_amount, f.act_wrap_around_amount,
    f.for_registrant_average_amount, f.for_number_of_registrants::bigint AS for_number_of_registrants,
    f.for_corporate_other_amount, f.for_matching_gift_amount, f.for_sponsorship_amount,
    f.for_sneaker_sales_amount, f.for_total_revenue_amount, f.for_walker_money_amount,
    f.for_wrap_around_amount, f.national_sneaker_rev_amount, f.national_sponsor_rev_amount,
    f.company_forecast_team_rollup_flag, f.comments, f.addoper, f.adddate, f.modoper, f.moddate,
    f.concurrency_id, f.manual_flag, f.forecast_type_code AS event_forecast_type_code
  FROM fnd_event_forecast f
    LEFT JOIN customer c ON c.master_customer_id = f.master_customer_id AND c.sub_customer_id = f.sub_customer_id;
CREATE VIEW fnd_event_detail_vw AS
  SELECT e.fnd_event_master_id, e.fnd_event_detail_id, e.event_name, e.event_status_date,
    e.event_description, e.alternate_description, e.location_mast_cust_id, e.location_sub_cust_id,
    e.location_name, e.tbd_start_date_flag, e.start_date, e.end_date, e.project_number,
    e.registrant_capacity::bigint AS registrant_capacity, e.requires_registration_flag,
    e.registration_cutoff_date, e.check_in_date, e.venue, e.city, e.state, e.country_code, e.distance,
    e.required_event_flag, e.comments, e.sort_order, e.volunteers_event_flag, e.auction_types,
    e.taxable_flag, e.special_taxable_flag, e.chair_master_customer_id, e.chair_sub_customer_id,
    e.previous_fnd_event_master_id, e.previous_fnd_event_detail_id,
    e.capacity_total::numeric(18,4) AS capacity_total,
    e.capacity_other::numeric(18,4) AS capacity_other, e.active_flag, e.national_flag, e.addoper,
    e.adddate, e.modoper, e.moddate, e.concurrency_id, e.event_type_code, e.event_type_subcode,
    e.event_status_code, e.event_season_code, e.appeal_code, e.fiscal_year_code
  FROM fnd_event_detail e;
CREATE VIEW fnd_event_registrants_vw AS
  SELECT r.master_customer_id, r.sub_customer_id, c.label_name, r.fnd_event_detail_id, e.event_name,
    r.fnd_event_registrant_id
  FROM fnd_event_registrant r
    JOIN fnd_event_detail e ON e.fnd_event_detail_id = r.fnd_event_detail_id
    LEFT JOIN customer c ON c.master_customer_id = r.master_customer_id AND c.sub_customer_id = r.sub_customer_id;
CREATE VIEW fnd_event_registrant_receipt_entry_vw AS
  SELECT r.fnd_event_registrant_id, r.fnd_event_detail_id, r.master_customer_id, r.fnd_event_team_id,
    r.registration_date, r.sub_customer_id, c.label_name AS walker_name, t.team_name,
    e.event_name AS walk_name, r.registered_as_code, r.registrant_status_code, e.event_type_subcode
  FROM fnd_event_registrant r
    JOIN fnd_event_detail e ON e.fnd_event_detail_id = r.fnd_event_detail_id
    LEFT JOIN customer c ON c.master_customer_id = r.master_customer_id AND c.sub_customer_id = r.sub_customer_id
    LEFT JOIN fnd_event_team t ON t.fnd_event_team_id = r.fnd_event_team_id;
CREATE VIEW fnd_event_related_customer_vw AS
  SELECT c.label_name AS relatedcustomer, rc.fnd_event_related_customer_id, rc.fnd_event_detail_id,
    rc.master_customer_id, rc.sub_customer_id, c.primary_email_address AS email_address,
    rc.relationship_type_code, rc.relationship_code
  FROM fnd_event_related_customer rc
    LEFT JOIN customer c ON c.master_customer_id = rc.master_customer_id AND c.sub_customer_id = rc.sub_customer_id;
CREATE VIEW fnd_event_relationship_vw AS
  SELECT r.fnd_event_registrant_id::citext AS registrant_id,
    rr.fnd_event_registrant_id::citext AS related_registrant_id,
    cr.related_master_customer_id AS related_customer_id, cr.related_sub_customer_id AS related_sub_id,
    c.label_name AS family_member_name, c.name_prefix, c.first_name, c.middle_name, c.last_name,
    cr.relationship_type, cr.relationship_code, cr.reciprocal_code, e.event_name
  FROM fnd_event_registrant r
    JOIN fnd_event_detail e ON e.fnd_event_detail_id = r.fnd_event_detail_id
    JOIN cus_relationship cr ON cr.master_customer_id = r.master_customer_id AND cr.sub_customer_id = r.sub_customer_id
    LEFT JOIN customer c ON c.master_customer_id = cr.related_master_customer_id AND c.sub_customer_id = cr.related_sub_customer_id
    LEFT JOIN fnd_event_registrant rr ON rr.fnd_event_detail_id = r.fnd_event_detail_id AND rr.master_customer_id = cr.related_master_customer_id AND rr.sub_customer_id = cr.related_sub_customer_id;
CREATE VIEW fnd_event_tasks_vw AS
  SELECT t.fnd_event_master_id AS event_id, t.fnd_event_detail_id AS sub_event_id,
    t.fnd_event_task_id AS "TASK Id", e.event_name AS "Event Name", t.task_description AS "TASK NAME",
    t.completed_flag, t.assigned_master_customer_id, t.assigned_sub_customer_id
  FROM fnd_event_task t
    LEFT JOIN fnd_event_detail e ON e.fnd_event_detail_id = t.fnd_event_detail_id;
CREATE VIEW fnd_event_team_link_history_vw AS
  SELECT l.fnd_event_detail_id, l.fnd_event_team_id, l.team_name, l.team_goal_amount, l.team_message,
    l.constituent_mast_cust_id AS linked_company_mast_cust_id,
    l.constituent_sub_cust_id AS linked_company_sub_cust_id,
    l.linked_constituent_name AS linked_company_name, e.event_name, l.linked_team_status_code,
    t.team_type_code AS linked_team_type_code, e.fiscal_year_code AS fiscal_year
  FROM fnd_event_team_link l
    JOIN fnd_event_team t ON t.fnd_event_team_id = l.fnd_event_team_id
    JOIN fnd_event_detail e ON e.fnd_event_detail_id = l.fnd_event_detail_id;
CREATE VIEW fnd_event_team_link_vw AS
  SELECT l.fnd_event_detail_id AS event_id, l.fnd_event_team_id AS team_id,
    l.team_goal_amount AS goal_amount, l.team_message, l.team_name, t.org_id, t.org_unit_id,
    l.transfer_to_fnd_event_detail_id::integer AS transfer_to_detail_id,
    l.transfer_to_fnd_event_team_id::integer AS transfer_to_team_id, NULL::citext AS import_status,
    t.chapter_mast_cust_id AS chapter_id, t.chapter_sub_cust_id AS chapter_sub_id,
    l.constituent_mast_cust_id AS linked_company_id,
    l.constituent_sub_cust_id AS linked_company_sub_id,
    l.linked_constituent_name AS linked_company_name, t.team_type_code AS team_type,
    l.linked_team_status_code AS team_status_code
  FROM fnd_event_team_link l
    JOIN fnd_event_team t ON t.fnd_event_team_id = l.fnd_event_team_id;
CREATE VIEW fnd_event_team_vw AS
  SELECT t.fnd_event_team_id, t.team_name, t.constituent_mast_cust_id AS linked_company_mast_cust_id,
    t.constituent_sub_cust_id AS linked_company_sub_cust_id,
    t.linked_constituent_name AS linked_company_name, l.fnd_event_detail_id, t.team_type_code
  FROM fnd_event_team t
    JOIN fnd_event_team_link l ON l.fnd_event_team_id = t.fnd_event_team_id;
CREATE VIEW fnd_matching_gift_order_vw AS
  SELECT od.org_id, od.org_unit_id, om.bill_master_customer_id, om.bill_sub_customer_id, od.order_no,
    od.order_line_no::numeric(18,4) AS order_line_no, od.order_date, od.base_total_amount,
    od.actual_total_amount, od.line_status_code, od.product_type_code
  FROM order_detail od
    JOIN order_master om ON om.order_no = od.order_no
  WHERE od.subsystem = 'FND';
CREATE VIEW fnd_prize_event_vw AS
  SELECT p.fnd_event_prize_id, p.prize_description, p.amount_required_flag, p.notification_pct,
    p.fnd_event_detail_id, e.event_name, p.prize_level_amount, p.valid_to_date, p.valid_from_date
  FROM fnd_event_prize p
    JOIN fnd_event_detail e ON e.fnd_event_detail_id = p.fnd_event_detail_id;
CREATE VIEW fnd_procurement_location_vw AS
  SELECT l.fnd_procurement_location_id, l.location_name, ct.label_name AS contact_name,
    sg.label_name AS subgroup_name
  FROM fnd_procurement_location l
    LEFT JOIN customer ct ON ct.master_customer_id = l.contact_master_customer_id AND ct.sub_customer_id = l.contact_sub_customer_id
    LEFT JOIN customer sg ON sg.master_customer_id = l.subgroup_master_customer_id AND sg.sub_customer_id = l.subgroup_sub_customer_id;
CREATE VIEW fnd_prospects_appeal_vw AS
  SELECT ca.master_customer_id, ca.sub_customer_id, ca.activity_date AS appeal_date,
    aa.appeal AS appeal_code, aa.appeal_activity_code AS activity, aa.description,
    ca.activity_code AS classification, aa.campaign, aa.fund, ca.comments, ca.fnd_appeal_activity_id,
    ca.org_unit_id, ca.org_id
  FROM cus_activity ca
    JOIN fnd_appeal_activity aa ON aa.fnd_appeal_activity_id = ca.fnd_appeal_activity_id;
CREATE VIEW fnd_solicitor_vw AS
  SELECT st.solicitor_mast_cust AS master_customer_id, st.solicitor_sub_cust::citext AS sub_customer_id,
    c.label_name AS customer_label_name, c.search_name, a.city, a.state, a.postal_code, st.team,
    t.description AS team_description, t.team_class_code AS team_role_descr, st.begin_date,
    st.end_date, st.team_class_code AS team_role_code
  FROM fnd_customer_solicitor_team st
    JOIN customer c ON c.master_customer_id = st.solicitor_mast_cust AND c.sub_customer_id = st.solicitor_sub_cust
    LEFT JOIN fnd_team t ON t.org_id = st.org_id AND t.org_unit_id = st.org_unit_id AND t.team = st.team
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW fnd_walker_transactions_vw AS
  SELECT r.fnd_event_registrant_id, cr.txn_date AS order_date, cr.order_no, cr.order_line_no,
    od.base_total_amount AS amount_pledged, cr.credit_amount AS amount_received,
    cr.donor_name AS doner_name, cr.credit_type_code AS method_code, r.fnd_event_detail_id,
    NULL::citext AS company_master_id, NULL::integer AS company_sub_id, cr.comments,
    cr.record_type_code AS record_type, cr.credit_role_code AS transaction_type,
    cr.product_type_code AS revenue_type
  FROM fnd_event_registrant r
    JOIN fnd_credit cr ON cr.master_customer_id = r.master_customer_id AND cr.sub_customer_id = r.sub_customer_id
    JOIN order_detail od ON od.order_no = cr.order_no AND od.order_line_no = cr.order_line_no;
-- Persona security: users, groups, personas and what a user may run.
CREATE VIEW psm_group_by_user_vw AS
  SELECT gm.user_id, gm.group_id, g.group_name, g.group_description, g.active_flag, g.use_app_designer_flag,
    g.use_db_designer_flag, NULL::citext AS use_toolbar_designer_flag, g.publish_screens_flag,
    gm.addoper, gm.adddate, gm.modoper, gm.moddate, gm.concurrency_id, gm.org_id, gm.org_unit_id,
    g.use_debug_tools_flag, g.use_style_designer_flag, g.use_web_designer_flag
  FROM psm_group_member gm
    JOIN psm_group g ON g.org_id = gm.org_id AND g.org_unit_id = gm.org_unit_id AND g.group_id = gm.group_id;
CREATE VIEW psm_group_member_vw AS
  SELECT u.user_id, g.org_id, g.org_unit_id, g.group_id, g.group_name,
    (CASE WHEN EXISTS (SELECT 1 FROM psm_group_member gm WHERE gm.user_id = u.user_id AND gm.org_id = g.org_id AND gm.org_unit_id = g.org_unit_id AND gm.group_id = g.group_id) THEN 'Y' ELSE 'N' END)::citext AS selection,
    g.active_flag
  FROM psm_user u
    CROSS JOIN psm_group g;
CREATE VIEW psm_online_report_vw AS
  SELECT r.report_id, pa.application_descr AS description, r.application AS screen_linked, r.active_flag,
    'Y'::citext AS visible_in_ui_taskbar, r.report_category_code
  FROM psm_online_report r
    LEFT JOIN trs_application ta ON ta.application = r.application
    LEFT JOIN psm_application pa ON pa.application = r.application;
CREATE VIEW psm_persona_by_user_vw AS
  SELECT pm.user_id, p.persona_descr, p.active_flag, pm.addoper, pm.adddate, pm.modoper, pm.moddate,
    pm.concurrency_id, pm.org_id, pm.org_unit_id, pm.persona_code
  FROM psm_persona_member pm
    JOIN psm_persona p ON p.org_id = pm.org_id AND p.org_unit_id = pm.org_unit_id AND p.persona_code = pm.persona_code;
CREATE VIEW psm_persona_member_vw AS
  SELECT u.user_id, p.org_id, p.org_unit_id, p.persona_descr,
    (CASE WHEN pm.user_id IS NULL THEN 'N' ELSE 'Y' END)::citext AS selection, p.persona_code,
    COALESCE(pm.default_flag, 'N')::citext AS default_flag, p.active_flag
  FROM psm_user u
    CROSS JOIN psm_persona p
    LEFT JOIN psm_persona_member pm ON pm.user_id = u.user_id AND pm.org_id = p.org_id AND pm.org_unit_id = p.org_unit_id AND pm.persona_code = p.persona_code;
CREATE VIEW psm_standard_user_permitted_batch_process_vw AS
  SELECT gm.org_id, gm.org_unit_id, gm.user_id, ap.application, ap.permission_code, a.application_type_code
  FROM psm_group_member gm
    JOIN psm_application_permission ap ON ap.org_id = gm.org_id AND ap.org_unit_id = gm.org_unit_id AND ap.group_id = gm.group_id
    JOIN psm_application a ON a.application = ap.application;
CREATE VIEW psm_user_by_user_vw AS
  SELECT u.user_id, u.user_name, u.description, u.active_flag,
    ((SELECT MAX(lh.login_timestamp) FROM psm_user_login_history lh WHERE lh.user_id = u.user_id))::timestamp AS last_login_datetime,
    ((SELECT MAX(lh.logout_timestamp) FROM psm_user_login_history lh WHERE lh.user_id = u.user_id))::timestamp AS last_logout_datetime,
    'N'::citext AS segment_control_flag, u.language_code, u.super_user_flag, u.broadcast_user_id,
    u.broadcast_password, u.email_address, u.reply_to_email_address, u.fax_email_address, u.fax_name,
    u.password_change_req_flag, u.last_password_change_date, u.addoper, u.adddate, u.modoper,
    u.moddate, u.concurrency_id, u.network_id, om.org_unit_id, om.org_id
  FROM psm_user u
    JOIN psm_orgunit_member om ON om.user_id = u.user_id;
-- Web: the customer, membership, renewal, product and segment views of the web site.
CREATE VIEW web_customer_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id AS cus_org_id, c.org_unit_id AS cus_org_unit_id,
    c.label_name, c.name_prefix, c.first_name, c.middle_name, c.last_name, c.last_first_name,
    c.name_suffix,
    (COALESCE(NULLIF(a.formatted_address, ''), concat_ws(', ', a.address_1, a.city, a.state, a.postal_code)))::citext AS primary_address,
    d.cus_address_id::citext AS primary_address_id,
    ph.formatted_phone_address AS primary_phone_address,
    ph.comm_location_code AS primary_phone_location, fx.formatted_phone_address AS primary_fax_address,
    fx.comm_location_code AS primary_fax_location, em.formatted_phone_address AS primary_email_address,
    em.comm_location_code AS primary_email_location, NULL::citext AS user_defined_field_1,
    NULL::citext AS user_defined_field_2, NULL::citext AS user_defined_field_3,
    NULL::citext AS user_defined_field_4, NULL::citext AS user_defined_field_5
  FROM customer c
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
    LEFT JOIN cus_communication ph ON ph.master_customer_id = c.master_customer_id AND ph.sub_customer_id = c.sub_customer_id AND ph.comm_type_code = 'PHONE' AND ph.primary_flag = 'Y'
    LEFT JOIN cus_communication fx ON fx.master_customer_id = c.master_customer_id AND fx.sub_customer_id = c.sub_customer_id AND fx.comm_type_code = 'FAX' AND fx.primary_flag = 'Y'
    LEFT JOIN cus_communication em ON em.master_customer_id = c.master_customer_id AND em.sub_customer_id = c.sub_customer_id AND em.comm_type_code = 'EMAIL' AND em.primary_flag = 'Y';
CREATE VIEW web_cus_committee_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.allow_email_flag,
    c.publish_primary_email_flag, m.com_committee_member_id, m.committee_mast_cust,
    m.committee_sub_cust, m.begin_date, m.end_date, m.comments, a.address_1, a.address_2, a.address_3,
    a.address_4, a.city, a.state, a.postal_code, a.formatted_address, d.company_name, d.job_title,
    m.position_code, m.voting_status_code, m.position_subcode, m.participation_status_code
  FROM com_committee_member m
    JOIN customer c ON c.master_customer_id = m.member_mast_cust AND c.sub_customer_id = m.member_sub_cust
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW web_cus_employment_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.allow_email_flag,
    c.publish_primary_email_flag, r.cus_relationship_id, r.relationship_type, r.reciprocal_id,
    r.related_master_customer_id, r.related_sub_customer_id, r.begin_date, r.end_date,
    r.primary_employer_flag, r.supervisor_name, a.address_1, a.address_2, a.address_3, a.address_4,
    a.city, a.state, a.postal_code, a.formatted_address, r.related_name AS company_name, d.job_title,
    r.full_time_flag, r.relationship_code, r.reciprocal_code, r.job_function_code
  FROM cus_relationship r
    JOIN customer c ON c.master_customer_id = r.master_customer_id AND c.sub_customer_id = r.sub_customer_id
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE r.relationship_type = 'EMPLOYMENT';
CREATE VIEW web_cus_meeting_info_vw AS
  SELECT od.org_id, od.org_unit_id, od.order_no, od.order_line_no::numeric(18,4) AS order_line_no,
    od.order_date, od.product_id, od.parent_product, od.product_code, p.short_name AS meetingdesc,
    m.start_date AS meetingstartdate, m.end_date AS cycle_end_date, od.ship_master_customer_id,
    od.ship_sub_customer_id, od.currency_code, m.last_registration_date,
    COALESCE(w.ecommerce_flag, 'N')::citext AS webenabled,
    (CASE WHEN EXISTS (SELECT 1 FROM product sp WHERE sp.org_id = p.org_id AND sp.org_unit_id = p.org_unit_id AND sp.parent_product = p.product_code AND sp.product_id <> p.product_id) THEN 'Y' ELSE 'N' END)::citext AS subproductexists,
    od.line_status_code
  FROM order_detail od
    JOIN product p ON p.product_id = od.product_id
    JOIN mtg_product m ON m.product_id = od.product_id
    LEFT JOIN product_web_control w ON w.product_id = od.product_id
  WHERE od.subsystem = 'MTG';
CREATE VIEW calmedor_web_curr_mtg_registrations_vw AS
  SELECT od.org_id, od.org_unit_id, od.order_no, od.order_line_no::numeric(18,4) AS order_line_no,
    od.order_date, od.product_id, od.parent_product, od.product_code, p.short_name AS meetingdesc,
    m.start_date AS meetingstartdate, m.end_date AS cycle_end_date, od.ship_master_customer_id,
    od.ship_sub_customer_id, od.related_line_no, od.line_level, od.line_type_code, od.line_status_code,
    od.product_type_code
  FROM order_detail od
    JOIN product p ON p.product_id = od.product_id
    JOIN mtg_product m ON m.product_id = od.product_id
  WHERE od.subsystem = 'MTG';
CREATE VIEW web_cus_membership_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.publish_primary_email_flag,
    c.allow_email_flag, d.company_name, a.address_1, a.address_2, a.address_3, a.address_4, a.city,
    a.state, a.postal_code, a.formatted_address, od.order_date, od.order_no,
    od.order_line_no::numeric(18,4) AS order_line_no, od.initial_begin_date, od.cycle_begin_date,
    od.cycle_end_date, od.grace_date, p.short_name, od.product_id, mp.level1, od.fulfill_status_code,
    a.country_code
  FROM order_detail od
    JOIN customer c ON c.master_customer_id = od.ship_master_customer_id AND c.sub_customer_id = od.ship_sub_customer_id
    JOIN product p ON p.product_id = od.product_id
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
    LEFT JOIN mbr_product mp ON mp.product_id = od.product_id
  WHERE od.subsystem = 'MBR';
CREATE VIEW web_cus_product_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.allow_email_flag,
    c.publish_primary_email_flag, d.company_name, d.job_title, a.address_1, a.address_2, a.address_3,
    a.address_4, a.city, a.state, a.postal_code, a.formatted_address, od.order_date, p.short_name,
    a.country_code
  FROM order_detail od
    JOIN customer c ON c.master_customer_id = od.ship_master_customer_id AND c.sub_customer_id = od.ship_sub_customer_id
    JOIN product p ON p.product_id = od.product_id
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW web_cus_segment_control_vw AS
  SELECT sc.org_id, sc.org_unit_id, sc.segment_qualifier1, sc.segment_qualifier2, s.segment_descr,
    s.segment_descr AS segment_actual_descr, NULL::citext AS subsystem,
    s.master_customer_id AS segment_owner_master_customer_id,
    s.sub_customer_id::citext AS segment_owner_sub_customer_id, sc.read_only_flag,
    sc.can_add_member_flag, sc.can_remove_member_flag, sc.can_place_order_flag, sc.master_customer_id,
    sc.sub_customer_id, sc.can_edit_segment_owner_flag, sc.can_assign_group_mgr_flag,
    sc.cus_segment_control_id, sc.segment_rule_code
  FROM cus_segment_control sc
    LEFT JOIN customer s ON s.segment_rule_code = sc.segment_rule_code AND s.segment_qualifier1 = sc.segment_qualifier1 AND s.segment_qualifier2 IS NOT DISTINCT FROM sc.segment_qualifier2;
CREATE VIEW web_cus_subscription_info_vw AS
  SELECT od.order_no, od.order_line_no::numeric(18,4) AS order_line_no, od.original_order_no, od.org_id,
    od.org_unit_id, od.ship_master_customer_id, od.ship_sub_customer_id, od.cycle_begin_date,
    od.cycle_end_date, od.cycle_end_date AS expirationdate, od.grace_date, od.product_id,
    od.product_code, od.parent_product, p.short_name, od.subsystem, sp.digital_edition_flag,
    NULL::timestamp AS opted_out_date, od.fulfill_status_code
  FROM order_detail od
    JOIN product p ON p.product_id = od.product_id
    LEFT JOIN sub_product sp ON sp.product_id = od.product_id
  WHERE od.subsystem = 'SUB';
CREATE VIEW web_mbr_join_products_vw AS
  SELECT p.product_id, p.org_id, p.org_unit_id, p.product_code, p.short_name,
    ts.text AS web_short_description, tl.text AS web_long_description, w.small_image_file_name,
    w.large_image_file_name, ts.language AS language_short, p.product_id AS unique_id,
    p.currency_lock_code, w.add_to_cart_flag, p.questionnaire_title
  FROM product p
    JOIN mbr_product mp ON mp.product_id = p.product_id
    LEFT JOIN product_web_control w ON w.product_id = p.product_id
    LEFT JOIN product_text ts ON ts.product_text_id = w.web_short_text_id
    LEFT JOIN product_text tl ON tl.product_text_id = w.web_long_text_id;
CREATE VIEW web_mbr_renewals_vw AS
  SELECT od.org_id, od.org_unit_id, om.order_no, od.order_line_no::numeric(18,4) AS order_line_no,
    om.order_date, od.description, od.order_qty, od.base_total_amount AS base_balance_amount,
    (od.order_no || '-' || od.order_line_no)::citext AS orderkey,
    (om.bill_master_customer_id || '-' || om.bill_sub_customer_id)::citext AS billcustomer,
    (od.ship_master_customer_id || '-' || od.ship_sub_customer_id)::citext AS shipcustomer,
    od.pricing_currency_code
  FROM order_master om
    JOIN order_detail od ON od.order_no = om.order_no
  WHERE od.subsystem = 'MBR';
CREATE VIEW web_mbr_renewal_order_detail_vw AS
  SELECT od.order_no, od.order_line_no::numeric(18,4) AS order_line_no,
    od.related_line_no::numeric(18,4) AS related_line_no, od.product_id, od.product_code,
    od.description, od.subsystem, od.actual_total_amount, od.currency_code,
    NULL::citext AS user_defined_field_1, NULL::citext AS user_defined_field_2,
    NULL::citext AS user_defined_field_3, NULL::citext AS user_defined_field_4,
    NULL::citext AS user_defined_field_5, w.small_image_file_name, od.order_line_no AS sort_order,
    od.rate_structure, od.rate_code
  FROM order_detail od
    JOIN product p ON p.product_id = od.product_id
    LEFT JOIN product_web_control w ON w.product_id = od.product_id;
CREATE VIEW web_mbr_renewal_order_vw AS
  SELECT od.org_id, od.org_unit_id, om.order_no, od.ship_master_customer_id, od.ship_sub_customer_id,
    od.product_id::integer, mp.descr, od.parent_product, od.currency_code, om.bill_master_customer_id,
    om.bill_sub_customer_id, od.product_code, NULL::citext AS user_defined_field_1,
    NULL::citext AS user_defined_field_2, NULL::citext AS user_defined_field_3,
    NULL::citext AS user_defined_field_4, NULL::citext AS user_defined_field_5, c.label_name,
    od.cycle_begin_date, od.cycle_end_date, p.short_name, mp.member_group, od.rate_structure,
    od.rate_code
  FROM order_master om
    JOIN order_detail od ON od.order_no = om.order_no
    JOIN product p ON p.product_id = od.product_id
    JOIN mbr_product mp ON mp.product_id = od.product_id
    LEFT JOIN customer c ON c.master_customer_id = od.ship_master_customer_id AND c.sub_customer_id = od.ship_sub_customer_id;
CREATE VIEW web_mbr_renewal_prod_alt_vw AS
  SELECT ra.related_product_id::bigint, ra.product_id::bigint, p.product_code, p.short_name,
    ra.currency_code::citext, p.parent_product, NULL::citext AS user_defined_field_1,
    NULL::citext AS user_defined_field_2, NULL::citext AS user_defined_field_3,
    NULL::citext AS user_defined_field_4, NULL::citext AS user_defined_field_5,
    (row_number() OVER (ORDER BY ra.related_product_id, ra.product_id, ra.currency_code))::integer AS sort_order_1,
    (0)::numeric(18,4) AS sort_order_2, w.small_image_file_name, w.large_image_file_name,
    ts.text AS web_short_description
  FROM (SELECT DISTINCT r.product_id AS related_product_id, r.related_product_id AS product_id, pp.currency_code FROM product_relation r
    LEFT JOIN product_pricing pp ON pp.product_id = r.related_product_id) ra
    JOIN product p ON p.product_id = ra.product_id
    LEFT JOIN product_web_control w ON w.product_id = p.product_id
    LEFT JOIN product_text ts ON ts.product_text_id = w.web_short_text_id
    LEFT JOIN product_text tl ON tl.product_text_id = w.web_long_text_id;
CREATE VIEW web_mbr_renewal_prod_price_vw AS
  SELECT p.product_id, pp.currency_code, pp.price, NULL::citext AS user_defined_field_1,
    NULL::citext AS user_defined_field_2, NULL::citext AS user_defined_field_3,
    NULL::citext AS user_defined_field_4, NULL::citext AS user_defined_field_5, p.short_name,
    p.product_code, p.parent_product, rc.default_rate_web_flag, pp.rate_structure, pp.rate_code
  FROM product p
    JOIN product_pricing pp ON pp.product_id = p.product_id
    LEFT JOIN product_rate_code rc ON rc.product_id = pp.product_id AND rc.rate_structure = pp.rate_structure AND rc.rate_code = pp.rate_code;
CREATE VIEW web_mbr_renewal_related_product_vw AS
  SELECT DISTINCT r.product_id AS related_product_id, p.product_id, p.product_code, p.parent_product, p.short_name,
    p.subsystem, pp.currency_code, w.small_image_file_name, w.large_image_file_name,
    NULL::citext AS user_defined_field_1, NULL::citext AS user_defined_field_2,
    NULL::citext AS user_defined_field_3, NULL::citext AS user_defined_field_4,
    NULL::citext AS user_defined_field_5, ts.text AS web_short_description, pp.rate_structure
  FROM product_relation r
    JOIN product p ON p.product_id = r.related_product_id
    LEFT JOIN product_pricing pp ON pp.product_id = p.product_id
    LEFT JOIN product_web_control w ON w.product_id = p.product_id
    LEFT JOIN product_text ts ON ts.product_text_id = w.web_short_text_id
    LEFT JOIN product_text tl ON tl.product_text_id = w.web_long_text_id;
CREATE VIEW web_mbr_renewal_sub_product_vw AS
  SELECT p.product_id, mp.descr, p.short_name, pp.currency_code, pp.price,
    NULL::citext AS user_defined_field_1, NULL::citext AS user_defined_field_2,
    NULL::citext AS user_defined_field_3, NULL::citext AS user_defined_field_4,
    NULL::citext AS user_defined_field_5, mp.member_group, w.small_image_file_name,
    w.large_image_file_name, ts.text AS web_short_description, pp.rate_structure, pp.rate_code,
    sg.customer_class_code AS record_type_code
  FROM product p
    JOIN mbr_product mp ON mp.product_id = p.product_id
    LEFT JOIN product_pricing pp ON pp.product_id = p.product_id
    LEFT JOIN product_web_control w ON w.product_id = p.product_id
    LEFT JOIN product_text ts ON ts.product_text_id = w.web_short_text_id
    LEFT JOIN product_text tl ON tl.product_text_id = w.web_long_text_id
    LEFT JOIN customer sg ON sg.master_customer_id = mp.subgroup_mast_cust AND sg.sub_customer_id = mp.subgroup_sub_cust;
CREATE VIEW web_renewallisting_vw AS
  SELECT od.org_id, od.org_unit_id, om.order_no, od.order_line_no::numeric(18,4) AS order_line_no,
    od.description, od.order_qty, od.base_total_amount AS base_amount, om.bill_master_customer_id,
    om.ship_master_customer_id, od.currency_code, om.bill_sub_customer_id, om.ship_sub_customer_id,
    od.actual_total_amount AS actual_amount, om.order_date, od.subsystem, od.product_id
  FROM order_master om
    JOIN order_detail od ON od.order_no = om.order_no;
CREATE VIEW web_seg_committee_members_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.allow_email_flag,
    c.publish_primary_email_flag, m.com_committee_member_id, m.committee_mast_cust,
    m.committee_sub_cust, m.begin_date, m.end_date, m.comments, a.address_1, a.address_2, a.address_3,
    a.address_4, a.city, a.state, a.postal_code, a.formatted_address, d.company_name, d.job_title,
    s.segment_rule_code, s.segment_qualifier1, s.segment_qualifier2, s.segment_descr,
    (c.master_customer_id || '-' || c.sub_customer_id)::citext AS customerid,
    (row_number() OVER (ORDER BY m.com_committee_member_id))::citext AS rank, m.position_code,
    m.voting_status_code, m.position_subcode
  FROM com_committee_member m
    JOIN customer c ON c.master_customer_id = m.member_mast_cust AND c.sub_customer_id = m.member_sub_cust
    JOIN customer s ON s.master_customer_id = m.committee_mast_cust AND s.sub_customer_id = m.committee_sub_cust
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
CREATE VIEW web_seg_employment_employees_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.allow_email_flag,
    c.publish_primary_email_flag, r.cus_relationship_id, r.relationship_type, r.reciprocal_id,
    r.related_master_customer_id, r.related_sub_customer_id, r.begin_date, r.end_date,
    r.primary_employer_flag, r.supervisor_name, a.address_1, a.address_2, a.address_3, a.address_4,
    a.city, a.state, a.postal_code, a.formatted_address, r.related_name AS company_name, d.job_title,
    s.segment_rule_code, s.segment_qualifier1, s.segment_qualifier2, s.segment_descr,
    (c.master_customer_id || '-' || c.sub_customer_id)::citext AS customerid, r.full_time_flag,
    (row_number() OVER (ORDER BY r.cus_relationship_id))::citext AS rank, r.relationship_code,
    r.reciprocal_code, r.job_function_code
  FROM cus_relationship r
    JOIN customer c ON c.master_customer_id = r.master_customer_id AND c.sub_customer_id = r.sub_customer_id
    JOIN customer s ON s.master_customer_id = r.related_master_customer_id AND s.sub_customer_id = r.related_sub_customer_id
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE r.relationship_type = 'EMPLOYMENT';
CREATE VIEW web_seg_product_membership_info_vw AS
  SELECT m.master_customer_id, m.sub_customer_id, m.org_id, m.org_unit_id, m.label_name, m.search_name,
    m.primary_phone, m.primary_fax, m.primary_email_address, m.publish_primary_email_flag,
    m.allow_email_flag, m.company_name, m.address_1, m.address_2, m.address_3, m.address_4, m.city,
    m.state, m.postal_code, m.formatted_address, m.order_date, m.order_no, m.order_line_no,
    m.initial_begin_date, m.cycle_begin_date, m.cycle_end_date, m.grace_date, m.short_name, m.product_id,
    m.level1, p.segment_rule_code, p.segment_qualifier1, p.segment_qualifier2, p.segment_descr,
    (m.master_customer_id || '-' || m.sub_customer_id)::citext AS customerid,
    (row_number() OVER (ORDER BY m.order_no, m.order_line_no))::citext AS rank,
    m.fulfill_status_code, m.country_code
  FROM web_cus_membership_info_vw m JOIN product p ON p.product_id = m.product_id;
CREATE VIEW web_seg_product_others_info_vw AS
  SELECT c.master_customer_id, c.sub_customer_id, c.org_id, c.org_unit_id, c.label_name, c.search_name,
    c.primary_phone, c.primary_fax, c.primary_email_address, c.allow_email_flag,
    c.publish_primary_email_flag, d.company_name, d.job_title, a.address_1, a.address_2, a.address_3,
    a.address_4, a.city, a.state, a.postal_code, a.formatted_address, od.order_date, p.short_name,
    p.segment_rule_code, p.segment_qualifier1, p.segment_qualifier2, p.segment_descr,
    (c.master_customer_id || '-' || c.sub_customer_id)::citext AS customerid,
    (row_number() OVER (ORDER BY od.order_no, od.order_line_no))::citext AS rank, a.country_code
  FROM order_detail od
    JOIN customer c ON c.master_customer_id = od.ship_master_customer_id AND c.sub_customer_id = od.ship_sub_customer_id
    JOIN product p ON p.product_id = od.product_id
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
  WHERE od.subsystem <> 'MBR';
CREATE VIEW calmedor_web_member_directory_vw AS
  SELECT DISTINCT c.master_customer_id, c.sub_customer_id, c.first_name, c.last_name, c.middle_name,
    c.primary_job_title, c.primary_phone, c.primary_fax, c.primary_email_address, c.primary_url,
    a.city, a.state, a.postal_code, a.formatted_address AS address_label, mp.member_group, mp.descr,
    LEFT(a.postal_code, 5)::citext AS postalcodetrim, NULL::numeric(18,4) AS distance, d.company_name,
    a.country_code
  FROM customer c
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id
    JOIN order_detail od ON od.ship_master_customer_id = c.master_customer_id AND od.ship_sub_customer_id = c.sub_customer_id
    JOIN mbr_product mp ON mp.product_id = od.product_id
  WHERE c.record_type = 'I';
CREATE VIEW calmedor_web_product_vw AS
  SELECT p.product_id, p.subsystem, p.short_name, p.long_name, p.master_product_flag,
    p.available_to_orders_flag, p.available_date, p.expiration_date, p.members_only_flag,
    w.add_to_cart_flag, w.ecommerce_flag, w.ecommerce_begin_date, w.ecommerce_end_date,
    w.small_image_file_name, w.large_image_file_name, w.special_promo_flag, w.special_feature_flag,
    w.special_feature_sort, w.graphic_only_flag, w.special_promo_sort, w.special_promo_begin_date,
    w.special_promo_end_date, w.special_feature_begin_date, w.special_feature_end_date,
    w.require_login_for_purchase_flag, w.allow_billme_flag, p.product_status_date, p.org_id,
    p.org_unit_id, p.parent_product, p.product_code, tl.text AS web_long_description,
    ts.text AS web_short_description, tl.language AS language_long, ts.language AS language_short,
    p.renewable_flag, NULL::citext AS allow_backorders_flag, m.end_date, m.enforce_inventory_flag,
    m.facility_mast_cust, m.facility_sub_cust, fc.label_name AS facilityname,
    NULL::citext AS inventoried_flag, m.last_registration_date, m.mtg_length,
    NULL::timestamp AS next_inventory_receipt_date, m.session_track_code, m.start_date,
    NULL::integer AS totalavailableinventory, NULL::numeric(18,4) AS unit_weight, m.wait_list_capacity,
    m.wait_list_registrations, m.capacity, m.registrations, p.currency_lock_code,
    NULL::citext AS user_defined_field_1, NULL::citext AS user_defined_field_2,
    NULL::citext AS user_defined_field_3, m.max_tickets, fp.allow_recurring_gift_flag,
    p.package_discount_pct, NULL::numeric(18,4) AS avg_rating, NULL::integer AS rating_count,
    w.alt1_large_image_file_name, w.alt1_small_image_file_name, w.alt2_large_image_file_name,
    w.alt2_small_image_file_name, w.group_sale_end_date, w.display_group_sale_price_flag,
    NULL::numeric(18,4) AS list_comparison_price, NULL::numeric(18,4) AS member_comparison_price,
    NULL::numeric(18,4) AS your_comparison_price, NULL::timestamp AS your_sale_end_date,
    NULL::timestamp AS member_sale_end_date, NULL::timestamp AS list_sale_end_date,
    w.min_group_list_comparison_price, w.max_group_list_comparison_price,
    w.min_group_member_comparison_price, w.max_group_member_comparison_price,
    NULL::timestamp AS preorder_available_date, m.limited_seats_threshold,
    NULL::integer AS limited_qty_threshold, NULL::citext AS web_display_out_of_stock_flag,
    s.print_edition_flag, s.digital_edition_flag, NULL::citext AS frequency, NULL::citext AS inv_isbn,
    NULL::citext AS ecd_isbn, NULL::citext AS shopping_cart_tag, w.allow_group_purchase_flag,
    m.event_format_code, m.location, m.display_emergency_contact_info_flag,
    m.display_special_needs_control_flag, m.create_session_detail_page_flag, w.shippable_flag,
    m.time_zone_code, m.daily_flag, NULL::citext AS time_zone_id, p.mtg_badge_config_master_id,
    NULL::citext AS display_badge_on_web_flag, NULL::citext AS badge_format,
    NULL::citext AS session_room, m.twitter_hashtag, m.available_for_all_daily_rates_flag,
    p.questionnaire_title, NULL::citext AS is_simple_meeting_flag, m.repeated_event_id, p.product_url,
    NULL::citext AS facility_address, m.web_display_registrant_contact_info_flag,
    NULL::citext AS has_components_flag, NULL::citext AS are_icons_available,
    NULL::citext AS edu_ce_credit, p.eligible_for_free_shipping_flag,
    w.show_employees_to_non_managers_flag, m.allow_registration_of_others_flag,
    NULL::citext AS seo_title_content, NULL::citext AS seo_description_content,
    NULL::citext AS seo_twitter_username, NULL::citext AS seo_keywords_content,
    w.default_image_alt_text, w.alt1_image_alt_text, w.alt2_image_alt_text,
    NULL::citext AS page_url_mask, NULL::timestamp AS ecd_preorder_available_date, p.product_type_code,
    p.product_class_code, p.product_status_code, p.package_selection_type_code,
    w.web_shipping_message_code
  FROM product p
    LEFT JOIN mtg_product m ON m.product_id = p.product_id
    LEFT JOIN sub_product s ON s.product_id = p.product_id
    LEFT JOIN fnd_product fp ON fp.product_id = p.product_id
    LEFT JOIN product_web_control w ON w.product_id = p.product_id
    LEFT JOIN product_text ts ON ts.product_text_id = w.web_short_text_id
    LEFT JOIN product_text tl ON tl.product_text_id = w.web_long_text_id
    LEFT JOIN customer fc ON fc.master_customer_id = m.facility_mast_cust AND fc.sub_customer_id = m.facility_sub_cust;
CREATE VIEW calmedor_web_searchproduct_vw AS
  SELECT p.product_id, p.product_code, p.parent_product, p.subsystem, p.short_name, p.long_name,
    p.available_date, ts.text AS web_short_description, ts.language AS language_short, k.keyword,
    p.product_class_code, p.product_type_code, pc.category
  FROM product p
    LEFT JOIN product_keyword k ON k.product_id = p.product_id
    LEFT JOIN product_category pc ON pc.product_id = p.product_id
    LEFT JOIN product_web_control w ON w.product_id = p.product_id
    LEFT JOIN product_text ts ON ts.product_text_id = w.web_short_text_id
    LEFT JOIN product_text tl ON tl.product_text_id = w.web_long_text_id;
-- Committees: members, household members, nominations and the customers a member may represent.
CREATE VIEW com_member_list_vw AS
  SELECT m.committee_mast_cust AS committee_customer_id, m.committee_sub_cust AS committee_sub_id,
    m.member_mast_cust AS member_master_customer_id, m.member_sub_cust AS member_sub_customer_id,
    mc.label_name AS member_name, cc.label_name AS committee_name, m.comments,
    mc.primary_email_address, a.formatted_address, a.city, a.state, a.postal_code, m.begin_date,
    m.end_date, cc.org_id, cc.org_unit_id, mc.last_first_name, m.position_code AS position_desc,
    m.participation_status_code AS participation_status, m.representing_mast_cust,
    m.representing_sub_cust, m.com_committee_member_id, cc.last_first_name AS com_last_first_name,
    mc.vip_committee_priority, rc.label_name AS represent_name, m.position_code, m.position_subcode,
    m.voting_status_code, m.participation_status_code
  FROM com_committee_member m
    JOIN customer mc ON mc.master_customer_id = m.member_mast_cust AND mc.sub_customer_id = m.member_sub_cust
    JOIN customer cc ON cc.master_customer_id = m.committee_mast_cust AND cc.sub_customer_id = m.committee_sub_cust
    LEFT JOIN customer rc ON rc.master_customer_id = m.representing_mast_cust AND rc.sub_customer_id = m.representing_sub_cust
    LEFT JOIN cus_address a ON a.cus_address_id = m.member_address_id;
CREATE VIEW com_member_list_hh_member_vw AS
  SELECT h.cus_hh_member_id, h.cus_household_id, m.com_committee_member_id,
    m.committee_mast_cust AS committee_customer_id, m.committee_sub_cust AS committee_sub_id,
    m.member_mast_cust AS member_master_customer_id, m.member_sub_cust AS member_sub_customer_id,
    mc.label_name AS member_name, cc.label_name AS committee_name, m.comments,
    mc.primary_email_address, a.formatted_address, a.city, a.state, a.postal_code,
    m.position_code AS position_desc, m.begin_date, m.end_date, m.representing_mast_cust,
    m.representing_sub_cust, m.participation_status_code AS participation_status,
    cc.last_first_name AS com_last_first_name, mc.last_first_name, cc.org_id, cc.org_unit_id,
    mc.vip_committee_priority, rc.label_name AS represent_name, m.position_code,
    m.participation_status_code, m.position_subcode, m.voting_status_code
  FROM com_committee_member m
    JOIN customer mc ON mc.master_customer_id = m.member_mast_cust AND mc.sub_customer_id = m.member_sub_cust
    JOIN customer cc ON cc.master_customer_id = m.committee_mast_cust AND cc.sub_customer_id = m.committee_sub_cust
    LEFT JOIN customer rc ON rc.master_customer_id = m.representing_mast_cust AND rc.sub_customer_id = m.representing_sub_cust
    LEFT JOIN cus_address a ON a.cus_address_id = m.member_address_id
    JOIN cus_hh_member h ON h.master_customer_id = m.member_mast_cust AND h.sub_customer_id = m.member_sub_cust;
CREATE VIEW com_nomination_vw AS
  SELECT n.com_nomination_id, n.committee_mast_cust, n.committee_sub_cust, n.member_mast_cust,
    n.member_sub_cust, n.term_begin_date, n.term_end_date, n.suggested_by_mast_cust,
    n.suggested_by_sub_cust, n.suggested_date, n.nominated_by_mast_cust, n.nominated_by_sub_cust,
    n.representing_mast_cust, n.representing_sub_cust, n.nominated_date, n.appointed_date, n.comments,
    COALESCE(n.nominated_date, n.suggested_date)::timestamp AS filter_date,
    cc.last_first_name AS committee_last_first_name, cc.label_name AS committee_label_name,
    mc.last_first_name AS member_last_first_name, mc.label_name AS member_label_name,
    sc.last_first_name AS suggested_by_last_first_name, sc.label_name AS suggested_by_label_name,
    nc.last_first_name AS nominated_by_last_first_name, nc.label_name AS nominated_by_label_name,
    rc.last_first_name AS representing_last_first_name, rc.label_name AS representing_label_name,
    n.nomination_code AS nomination_descr, n.position_code AS position_descr, NULL::citext AS field1,
    NULL::citext AS field2, NULL::citext AS field3, mc.search_name AS member_search_name,
    n.position_code, n.position_subcode, n.nomination_code
  FROM com_nomination n
    JOIN customer cc ON cc.master_customer_id = n.committee_mast_cust AND cc.sub_customer_id = n.committee_sub_cust
    JOIN customer mc ON mc.master_customer_id = n.member_mast_cust AND mc.sub_customer_id = n.member_sub_cust
    LEFT JOIN customer sc ON sc.master_customer_id = n.suggested_by_mast_cust AND sc.sub_customer_id = n.suggested_by_sub_cust
    LEFT JOIN customer nc ON nc.master_customer_id = n.nominated_by_mast_cust AND nc.sub_customer_id = n.nominated_by_sub_cust
    LEFT JOIN customer rc ON rc.master_customer_id = n.representing_mast_cust AND rc.sub_customer_id = n.representing_sub_cust;
CREATE VIEW com_search_representing_customers_vw AS
  SELECT c.master_customer_id, c.sub_customer_id::citext AS sub_customer_id,
    c.customer_class_code AS class_code_descr, c.label_name, c.last_first_name, c.search_name,
    c.record_type, a.city, a.state, c.primary_email_address, c.customer_class_code
  FROM customer c
    LEFT JOIN cus_address_detail d ON d.master_customer_id = c.master_customer_id AND d.sub_customer_id = c.sub_customer_id AND d.priority_seq = 0
    LEFT JOIN cus_address a ON a.cus_address_id = d.cus_address_id;
-- Awards: nominees, nominations, reviewers and a customer's award history.
CREATE VIEW awd_cus_activities_vw AS
  SELECT c.master_customer_id, c.sub_customer_id,
    (CASE WHEN EXISTS (SELECT 1 FROM awd_nominee_nomination nn WHERE nn.master_customer_id = c.master_customer_id AND nn.sub_customer_id = c.sub_customer_id) THEN 'Y' ELSE 'N' END)::citext AS has_nominations,
    (CASE WHEN EXISTS (SELECT 1 FROM awd_nominee_reviewer nr WHERE nr.master_customer_id = c.master_customer_id AND nr.sub_customer_id = c.sub_customer_id) THEN 'Y' ELSE 'N' END)::citext AS has_assigned_reviews
  FROM customer c;
CREATE VIEW awd_cus_history_vw AS
  SELECT n.award_id, p.award_year, p.award_name, p.award_category_code AS award_category_descr,
    pm.award_program_type_code AS award_program_type_descr, n.master_customer_id, n.sub_customer_id,
    n.award_nominee_id AS nominee_id, n.nominee_status_code AS nominee_status_descr,
    n.nominee_status_code AS status, n.nominee_status_date AS status_date,
    r.recognition_level_code AS recognition_level_descr, pr.description AS recognition, r.award_date,
    pr.amount, p.award_category_code, pm.award_program_type_code AS award_program_type,
    r.recognition_level_code
  FROM awd_nominee n
    JOIN awd_program p ON p.award_id = n.award_id
    LEFT JOIN awd_program_master pm ON pm.awd_program_id = p.awd_program_id
    LEFT JOIN awd_nominee_recognition r ON r.award_nominee_id = n.award_nominee_id
    LEFT JOIN awd_program_recognition pr ON pr.award_recognition_id = r.award_recognition_id;
CREATE VIEW awd_nomination_reviewer_vw AS
  SELECT nr.award_nominee_reviewer_id AS nominee_reviewer_id,
    nr.award_nominee_nomination_id AS nomination_id, c.last_first_name AS nominator_last_first_name,
    nr.marked_as_read_flag AS nomination_marked_as_read_flag, nn.award_id,
    nr.award_nomination_reviewer_id AS nomination_reviewer_id, nn.award_nominee_id AS nominee_id,
    nn.nomination_date
  FROM awd_nomination_reviewer nr
    JOIN awd_nominee_nomination nn ON nn.award_nominee_nomination_id = nr.award_nominee_nomination_id
    LEFT JOIN customer c ON c.master_customer_id = nn.master_customer_id AND c.sub_customer_id = nn.sub_customer_id;
CREATE VIEW awd_nominee_nomination_vw AS
  SELECT nn.org_id, nn.org_unit_id, nn.award_id, nn.award_nominee_id, n.nominee_created_online_flag,
    nn.award_nominee_nomination_id, n.master_customer_id AS nominee_master_customer_id,
    n.sub_customer_id::citext AS nominee_sub_customer_id, ne.label_name AS nominee_label_name,
    ne.first_name AS nominee_first_name, ne.middle_name AS nominee_middle_name,
    ne.last_name AS nominee_last_name, ne.last_first_name AS nominee_last_first_name,
    ne.record_type AS nominee_record_type, nn.master_customer_id AS nominator_master_customer_id,
    nn.sub_customer_id::citext AS nominator_sub_customer_id, nr.label_name AS nominator_label_name,
    nr.first_name AS nominator_first_name, nr.middle_name AS nominator_middle_name,
    nr.last_name AS nominator_last_name, nr.last_first_name AS nominator_last_first_name,
    nr.record_type AS nominator_record_type, nn.nomination_date,
    n.nominee_status_code AS nominee_status_descr, n.nominee_status_date, nn.first_nomination_flag,
    n.average_score, nn.addoper, nn.adddate, nn.modoper, nn.moddate, nn.concurrency_id, n.total_score,
    n.median_score, n.nominee_status_code
  FROM awd_nominee_nomination nn
    JOIN awd_nominee n ON n.award_nominee_id = nn.award_nominee_id
    LEFT JOIN customer ne ON ne.master_customer_id = n.master_customer_id AND ne.sub_customer_id = n.sub_customer_id
    LEFT JOIN customer nr ON nr.master_customer_id = nn.master_customer_id AND nr.sub_customer_id = nn.sub_customer_id;
CREATE VIEW awd_nominee_reviewer_vw AS
  SELECT r.award_nominee_reviewer_id AS nominee_reviewer_id, r.review_due_date,
    r.award_nominee_id AS nominee_id, n.master_customer_id AS nominee_master_customer_id,
    n.sub_customer_id AS nominee_sub_customer_id, c.label_name AS nominee_label_name, r.award_id,
    p.award_name, p.reviewer_instructions AS award_reviewer_instructions,
    p.use_point_of_contact_flag AS award_use_point_of_contact_flag,
    rp.awd_program_award_review_process_id AS review_process_id,
    r.master_customer_id AS reviewer_master_customer_id, r.sub_customer_id AS reviewer_sub_customer_id,
    r.award_reviewer_id,
    (CASE WHEN rp.use_scoring_questions_flag = 'Y' THEN 'Y' ELSE 'N' END)::citext AS award_questions_required_flag,
    (CASE WHEN EXISTS (SELECT 1 FROM awd_program_document pd WHERE pd.award_id = r.award_id AND pd.required_flag = 'Y') THEN 'Y' ELSE 'N' END)::citext AS award_attachments_required_flag,
    rp.begin_date AS review_process_begin_date, rp.end_date AS review_process_end_date,
    r.review_stage_code, r.review_status_code
  FROM awd_nominee_reviewer r
    JOIN awd_nominee n ON n.award_nominee_id = r.award_nominee_id
    JOIN awd_program p ON p.award_id = r.award_id
    LEFT JOIN customer c ON c.master_customer_id = n.master_customer_id AND c.sub_customer_id = n.sub_customer_id
    LEFT JOIN awd_program_award_review_process rp ON rp.award_id = r.award_id AND rp.review_stage_code = r.review_stage_code;
-- Abstracts: the submissions of an author and of a reviewer.
CREATE VIEW abs_author_submissions_vw AS
  SELECT au.master_customer_id, au.sub_customer_id, au.first_name, au.last_name, au.label_name,
    au.email_address, au.phone, au.fax, au.primary_author_flag, s.abs_submission_id, s.org_id,
    s.org_unit_id, s.abs_call_code, s.submission_type_code, s.submission_date, s.external_status_date,
    s.internal_status_date, s.alternate_submission_number, s.length_in_minutes, s.title,
    s.submission_average_score, au.abs_submission_author_id, cl.call_type_code, au.author_role_code,
    s.external_status_code, s.internal_status_code, s.primary_topic_code, s.category_code
  FROM abs_submission_author au
    JOIN abs_submission s ON s.abs_submission_id = au.abs_submission_id
    LEFT JOIN abs_call cl ON cl.org_id = s.org_id AND cl.org_unit_id = s.org_unit_id AND cl.abs_call_code = s.abs_call_code;
CREATE VIEW abs_reviewer_submissions_vw AS
  SELECT r.master_customer_id, r.sub_customer_id, r.assignment_date, r.assignment_status_date,
    r.review_due_date, r.review_received_date, r.reviewer_average_score, s.abs_submission_id, s.org_id,
    s.org_unit_id, s.abs_call_code, s.submission_type_code, s.submission_date, s.external_status_date,
    s.internal_status_date, s.alternate_submission_number, s.length_in_minutes, s.title,
    s.submission_average_score, r.abs_submission_reviewer_id, cl.call_type_code,
    r.assignment_status_code, r.assignment_status_reason_code, r.reviewer_role_code,
    s.external_status_code, s.internal_status_code, s.primary_topic_code, s.category_code
  FROM abs_submission_reviewer r
    JOIN abs_submission s ON s.abs_submission_id = r.abs_submission_id
    LEFT JOIN abs_call cl ON cl.org_id = s.org_id AND cl.org_unit_id = s.org_unit_id AND cl.abs_call_code = s.abs_call_code;
-- Advertising: advertisements, contracts, insertion orders, media pages and rate cards.
CREATE VIEW adv_advertiserments_vw AS
  SELECT ad.org_id, ad.org_unit_id, ad.advertisement_id, ad.customer_ad_key_id, ad.active_flag,
    ad.ad_search_keyword, ad.ad_tag_line, ad.ad_campaign, ad.advertiser_mast_cust_id,
    ad.advertiser_sub_cust_id, ad.agency_mast_cust_id, ad.agency_sub_cust_id, ad.received_date,
    ad.ad_subject, ad.ad_caption, ad.file_size, ad.advertisement_text, ad.descr,
    ag.label_name AS agency_label_name, av.label_name AS advertiser_label_name,
    ad.advertisement_type_code, ad.ad_category_code, ad.material_type_code, ad.application_type_code,
    ad.file_type_code, ad.media_section_code
  FROM adv_advertisement ad
    LEFT JOIN customer ag ON ag.master_customer_id = ad.agency_mast_cust_id AND ag.sub_customer_id = ad.agency_sub_cust_id
    LEFT JOIN customer av ON av.master_customer_id = ad.advertiser_mast_cust_id AND av.sub_customer_id = ad.advertiser_sub_cust_id;
CREATE VIEW adv_contract_media_vw AS
  SELECT ct.contract_id, ct.org_id, ct.org_unit_id, ct.advertiser_mast_cust_id, ct.advertiser_sub_cust_id,
    (av.master_customer_id || '-' || av.sub_customer_id)::citext AS advertiser_cusmastsubid,
    av.label_name AS advertiser_label_name, av.search_name AS advertiser_search_name,
    ct.bill_mast_cust_id, ct.bill_sub_cust_id,
    (bc.master_customer_id || '-' || bc.sub_customer_id)::citext AS bill_cusmastsubid,
    bc.label_name AS bill_label_name, bc.search_name AS bill_search_name, ct.agency_mast_cust_id,
    ct.agency_sub_cust_id,
    (ag.master_customer_id || '-' || ag.sub_customer_id)::citext AS agency_cusmastsubid,
    ag.label_name AS agency_label_name, ag.search_name AS agency_search_name, ct.po_number,
    ct.contract_status_date, ct.effective_date, ct.expiration_date, ct.rate_card_year_code,
    ct.frequency_commitment, ct.tear_sheet_advertiser_qty, ct.tear_sheet_agency_qty,
    ct.override_agency_discount_pct, ct.actual_frequency, ct.earned_pages, cm.contract_media_id,
    cm.media_code, m.active_flag AS media_active_flag, m.descr AS media_descr,
    m.linked_product_id::citext AS media_linked_product_id,
    m.linked_parent_product AS media_linked_parent_product,
    m.linked_product_code AS media_linked_product_code,
    m.linked_product_subsystem AS media_linked_product_subsystem, m.available_to_invoice_date,
    ct.contract_class_code, ct.contract_status_code, ct.rate_structure, ct.rate_code, ct.web_rate_code,
    ct.frequency_status_code, ct.frequency_rule_code, m.media_type_code, m.media_class_code,
    m.invoice_rule_code
  FROM adv_contract ct
    JOIN adv_contract_media cm ON cm.contract_id = ct.contract_id
    LEFT JOIN adv_media m ON m.org_id = cm.org_id AND m.org_unit_id = cm.org_unit_id AND m.media_code = cm.media_code
    LEFT JOIN customer av ON av.master_customer_id = ct.advertiser_mast_cust_id AND av.sub_customer_id = ct.advertiser_sub_cust_id
    LEFT JOIN customer bc ON bc.master_customer_id = ct.bill_mast_cust_id AND bc.sub_customer_id = ct.bill_sub_cust_id
    LEFT JOIN customer ag ON ag.master_customer_id = ct.agency_mast_cust_id AND ag.sub_customer_id = ct.agency_sub_cust_id;
CREATE VIEW adv_contract_vw AS
  SELECT ct.contract_id, ct.advertiser_mast_cust_id, ct.advertiser_sub_cust_id,
    av.last_first_name AS advertiserlastfirstname, av.label_name AS advertisername,
    ct.agency_mast_cust_id, ct.agency_sub_cust_id, ag.label_name AS agencyname, ct.effective_date,
    ct.expiration_date, ct.bill_mast_cust_id AS billto_mast_cust_id,
    ct.bill_sub_cust_id AS billto_sub_cust_id, bc.label_name AS billtoname,
    ct.contract_id AS current_contract_id, ct.linked_to_contract_id,
    ct.primary_contract_for_grouped_contracts_flag AS primary_contract_flag, ct.org_id, ct.org_unit_id,
    ct.contract_status_code
  FROM adv_contract ct
    LEFT JOIN customer av ON av.master_customer_id = ct.advertiser_mast_cust_id AND av.sub_customer_id = ct.advertiser_sub_cust_id
    LEFT JOIN customer bc ON bc.master_customer_id = ct.bill_mast_cust_id AND bc.sub_customer_id = ct.bill_sub_cust_id
    LEFT JOIN customer ag ON ag.master_customer_id = ct.agency_mast_cust_id AND ag.sub_customer_id = ct.agency_sub_cust_id;
CREATE VIEW adv_insertion_orders_vw AS
  SELECT om.order_no, om.order_date, om.org_id, om.org_unit_id, om.adv_contract_id,
    om.adv_rate_card_year_code, om.bill_master_customer_id, om.bill_sub_customer_id,
    od.ship_master_customer_id, od.ship_sub_customer_id, om.adv_agency_mast_cust_id,
    om.adv_agency_sub_cust_id, od.order_line_no::numeric(18,4) AS order_line_no, od.invoice_no,
    od.invoice_date, od.parent_product, od.subsystem, bc.label_name AS billto_label_name,
    bc.last_first_name AS billto_last_first_name, bc.search_name AS billto_search_name,
    sc.label_name AS shipto_label_name, sc.last_first_name AS shipto_last_first_name,
    sc.search_name AS shipto_search_name, ag.label_name AS agency_label_name,
    ag.last_first_name AS agency_last_first_name, ag.search_name AS agency_search_name,
    om.order_status_code, od.line_status_code
  FROM order_master om
    JOIN order_detail od ON od.order_no = om.order_no
    LEFT JOIN customer bc ON bc.master_customer_id = om.bill_master_customer_id AND bc.sub_customer_id = om.bill_sub_customer_id
    LEFT JOIN customer sc ON sc.master_customer_id = od.ship_master_customer_id AND sc.sub_customer_id = od.ship_sub_customer_id
    LEFT JOIN customer ag ON ag.master_customer_id = om.adv_agency_mast_cust_id AND ag.sub_customer_id = om.adv_agency_sub_cust_id
  WHERE od.subsystem = 'ADV';
CREATE VIEW adv_media_adv_pages_vw AS
  SELECT m.org_id, m.org_unit_id, m.adv_classified_ad_pages::numeric(18,4) AS classified_ad_pages,
    m.adv_display_ad_pages::numeric(18,4) AS display_ad_pages, m.media_code
  FROM adv_media m;
CREATE VIEW adv_media_product_pricing_rate_card_vw AS
  SELECT m.org_id, m.org_unit_id, m.descr AS media_descr,
    ap.report_sort_order::integer AS report_sort_order, p.product_code, ap.ad_type_code,
    ap.ad_size_code, ap.ad_color_webmedia_code, ap.ad_premium_position_code,
    rc.sort_order AS rate_code_display_order, pp.price, m.media_code, pp.currency_code,
    pp.adv_rate_card_begin_year_code AS rate_card_year, m.media_type_code, p.product_type_code,
    NULL::citext AS rate_structure_sort_order, pp.rate_structure, pp.rate_code
  FROM adv_media m
    JOIN product p ON p.org_id = m.org_id AND p.org_unit_id = m.org_unit_id AND p.parent_product = m.linked_product_code AND p.product_id <> m.linked_product_id
    JOIN adv_product ap ON ap.product_id = p.product_id
    JOIN product_pricing pp ON pp.product_id = p.product_id
    LEFT JOIN product_rate_code rc ON rc.product_id = pp.product_id AND rc.rate_structure = pp.rate_structure AND rc.rate_code = pp.rate_code;
CREATE VIEW adv_product_qty_by_issue_vw AS
  SELECT ap.product_id::citext AS adv_product_id, m.descr AS media_description, p.product_code,
    ap.ad_type_code, aty.descr AS ad_type_descr, ap.ad_size_code, asz.descr AS ad_size_descr,
    ap.ad_color_webmedia_code, acw.descr AS ad_color_webmedia_descr,
    (CASE WHEN ap.ad_premium_position_code IS NULL THEN 'N' ELSE 'Y' END)::citext AS is_a_premium_position_product_flag,
    (CASE WHEN ap.restricted_sale_qty > 0 THEN 'Y' ELSE 'N' END)::citext AS is_a_restricted_sale_product_flag,
    'N'::citext AS is_a_surcharge_product_flag, p.short_name, p.long_name, p.available_date,
    p.expiration_date, p.product_status_code AS product_status_descr, p.valid_flag,
    p.master_product_flag, p.product_type_code AS product_type_descr,
    p.product_class_code AS product_class_descr, si.product_id::citext AS sub_product_id, si.issue_seq,
    si.supplement_seq, si.issue_date, si.descr, si.volume::numeric(18,4), si.fulfill_date,
    (CASE WHEN si.fulfill_date IS NULL THEN 'N' ELSE 'Y' END)::citext AS is_fulfilled_flag,
    ap.restricted_sale_qty, ap.restricted_sold_qty, ap.ad_premium_position_code,
    app.descr AS ad_premium_position_descr, m.media_code, p.product_status_code, p.product_type_code,
    p.product_class_code
  FROM adv_product ap
    JOIN product p ON p.product_id = ap.product_id
    JOIN adv_media m ON m.org_id = p.org_id AND m.org_unit_id = p.org_unit_id AND m.linked_product_code = p.parent_product
    JOIN sub_issue si ON si.product_id = m.linked_product_id
    LEFT JOIN adv_ad_type aty ON aty.ad_type_code = ap.ad_type_code
    LEFT JOIN adv_ad_size asz ON asz.ad_size_code = ap.ad_size_code
    LEFT JOIN adv_ad_color_webmedia acw ON acw.ad_color_webmedia_code = ap.ad_color_webmedia_code
    LEFT JOIN adv_premium_position app ON app.premium_position_code = ap.ad_premium_position_code;
-- Transcripts: a customer's CE credits and the exams a program requires.
CREATE VIEW trn_customer_ce_credits_vw AS
  SELECT t.trn_cus_transcript_id, t.master_customer_id, t.sub_customer_id, t.program_title, t.sub_program,
    to_char(t.ce_credit_date, 'YYYY')::citext AS ce_credit_year, t.ce_credit_date, t.ce_credits,
    t.transcript_status_code, t.ce_credit_type_code AS ce_credit_type
  FROM trn_cus_transcript t;
CREATE VIEW trn_customer_ce_credits_summary_vw AS
  SELECT t.master_customer_id, t.sub_customer_id,
    to_char(t.ce_credit_date, 'YYYY')::citext AS ce_credit_year,
    SUM(t.ce_credits)::citext AS total_ce_credits, t.ce_credit_type_code AS ce_credit_type
  FROM trn_cus_transcript t
  GROUP BY t.master_customer_id, t.sub_customer_id, to_char(t.ce_credit_date, 'YYYY'), t.ce_credit_type_code;
CREATE VIEW trn_program_required_exams_vw AS
  SELECT pe.org_id, pe.org_unit_id, e.description, e.expiration_date, 'PROGRAM'::citext AS source,
    pe.program_id, pe.exam_code, e.exam_type_code, e.exam_status_code, pe.passing_grade_code
  FROM trn_program_exam pe
    JOIN trn_exam e ON e.org_id = pe.org_id AND e.org_unit_id = pe.org_unit_id AND e.exam_code = pe.exam_code;
-- Reporting: the applications a group may run and a job's parameters.
CREATE VIEW trs_appl_bo_security_vw AS
  SELECT ta.application, ta.program_name, ta.submit_type_code
  FROM trs_application ta;
CREATE VIEW trs_appl_file_user_group_privilege_vw AS
  SELECT ap.org_id, ap.org_unit_id,
    (CASE WHEN ap.permission_code IS NULL THEN 0 ELSE 1 END)::integer AS operation_privilege,
    ap.group_id, ta.program_name, ta.submit_type_code
  FROM psm_application_permission ap
    JOIN trs_application ta ON ta.application = ap.application;
CREATE VIEW trs_job_parameter_vw AS
  SELECT jp.trs_job_id, jp.parameter_name, jp.parameter_value, jp.addoper, jp.adddate, pa.display_order
  FROM trs_job_parameter jp
    JOIN trs_job j ON j.trs_job_id = jp.trs_job_id
    LEFT JOIN trs_appl_parameter pa ON pa.application = j.application AND pa.parameter_name = jp.parameter_name;
-- Marketing: markets, market usage and the opt-in lists.
CREATE VIEW mkt_market_search_vw AS
  SELECT (row_number() OVER (ORDER BY mm.market_code, md.mkt_market_detail_id))::citext AS rownumber,
    mm.org_id, mm.org_unit_id, mm.market_code, mm.description, mm.active_flag, mm.valid_from,
    mm.valid_to, mm.market_date, mm.agency_mast_cust, mm.agency_sub_cust, mm.marketing_cost,
    md.subsystem, md.parent_product, md.product_code, mm.campaign_code, mm.department_code,
    mm.promotion_code
  FROM mkt_market_master mm
    LEFT JOIN mkt_market_detail md ON md.org_id = mm.org_id AND md.org_unit_id = mm.org_unit_id AND md.market_code = mm.market_code;
CREATE VIEW mkt_market_usage_vw AS
  SELECT mm.process_date, mm.email_processed, mm.fax_processed, mm.phone_processed, mm.merge_processed,
    mm.label_processed, mm.records_processed, l.list_cost, mm.market_code, mm.list_code,
    l.list_category, mm.org_id, mm.org_unit_id, l.list_source_code
  FROM mkt_mail_master mm
    LEFT JOIN mkt_list_master l ON l.org_id = mm.org_id AND l.org_unit_id = mm.org_unit_id AND l.list_code = mm.list_code;
CREATE VIEW mkt_opt_in_options_vw AS
  SELECT l.opt_in_interest_area_code AS option_type_code, l.list_code AS option_short_name,
    l.opt_in_interest_area_subcode AS option_short_subname, NULL::integer AS product_id,
    l.description AS option_descr, l.promotional_communication_list_flag AS promotional_flag,
    l.member_only_flag, l.email_use_flag AS allow_email_flag, l.fax_use_flag AS allow_fax_flag,
    l.mail_use_flag AS allow_mail_flag,
    l.communication_purpose_code AS default_communication_method_code
  FROM mkt_list_master l
  WHERE l.opt_in_interest_area_code IS NOT NULL;
-- Audit statements (BPA): the statements to export and the paragraphs 3a and 9 that total them.
CREATE VIEW bpa_export_vw AS
  SELECT DISTINCT b.org_id, b.org_unit_id, b.publication, b.statement_date, b.issue_seq, b.issue_date
  FROM bpa_paragraph_1_2 b;
CREATE VIEW bpa_paragraph_3a_1_vw AS
  SELECT b.secondary_desc, SUM(b.total_qualified)::numeric(18,4) AS total_qualified, b.org_id,
    b.org_unit_id, b.publication, b.statement_date
  FROM bpa_paragraph_3a b
  GROUP BY b.secondary_desc, b.org_id, b.org_unit_id, b.publication, b.statement_date;
CREATE VIEW bpa_paragraph_9_1_vw AS
  SELECT b.org_id, b.org_unit_id, b.publication, b.statement_date, b.average_annual_price,
    b.qualified_non_paid, b.qualified_paid, b.post_expire, b.circulation_claim_year
  FROM (SELECT b.*, row_number() OVER (PARTITION BY b.org_id, b.org_unit_id, b.publication, b.statement_date ORDER BY b.circulation_claim_year DESC) AS claim_rank FROM bpa_paragraph_9 b) b
  WHERE b.claim_rank = 1;
CREATE VIEW bpa_paragraph_9_2_vw AS
  SELECT b.org_id, b.org_unit_id, b.publication, b.statement_date, b.average_annual_price,
    b.qualified_non_paid, b.qualified_paid, b.post_expire, b.circulation_claim_year
  FROM (SELECT b.*, row_number() OVER (PARTITION BY b.org_id, b.org_unit_id, b.publication, b.statement_date ORDER BY b.circulation_claim_year DESC) AS claim_rank FROM bpa_paragraph_9 b) b
  WHERE b.claim_rank = 2;
CREATE VIEW bpa_paragraph_9_3_vw AS
  SELECT b.org_id, b.org_unit_id, b.publication, b.statement_date, b.average_annual_price,
    b.qualified_non_paid, b.qualified_paid, b.post_expire, b.circulation_claim_year
  FROM (SELECT b.*, row_number() OVER (PARTITION BY b.org_id, b.org_unit_id, b.publication, b.statement_date ORDER BY b.circulation_claim_year DESC) AS claim_rank FROM bpa_paragraph_9 b) b
  WHERE b.claim_rank = 3;
CREATE VIEW bpa_paragraph_9_4_vw AS
  SELECT b.org_id, b.org_unit_id, b.publication, b.statement_date, b.average_annual_price,
    b.qualified_non_paid, b.qualified_paid, b.post_expire, b.circulation_claim_year
  FROM (SELECT b.*, row_number() OVER (PARTITION BY b.org_id, b.org_unit_id, b.publication, b.statement_date ORDER BY b.circulation_claim_year DESC) AS claim_rank FROM bpa_paragraph_9 b) b
  WHERE b.claim_rank = 4;
